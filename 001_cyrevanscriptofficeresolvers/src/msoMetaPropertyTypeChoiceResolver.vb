' Resolves msoMetaPropertyTypeChoice as the integer 2 for a subject typed
' OfficeMsoMetaPropertyTypeType. A single Readonly action is registered in InitializeMetadata.
' CanHandle accepts only argument-free use, and Execute puts the constant on the accessor, marks
' it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The Export attribute makes the class visible to MEF importers of IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeChoiceResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        ' Only one action is added, so the element has no parameterised form.
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeChoice"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoMetaPropertyTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The prefix "office.msometapropertytype." matches this resolver's subject type.
            Return "office.msometapropertytype.msometapropertytypechoice"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

#Region "action_0params"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoMetaPropertyTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: bare msoMetaPropertyTypeChoice gives Has0Params True and True here; when
            ' Has0Params is False, False comes back.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 2 is distinct from FillInChoice's 7 and from every other meta-property value in this
            ' document.
            Dim actionResult As Result = IntegerType.Result(2)
            accessor.result = actionResult
            ' The accessor gets the result before resolved is raised, and accessor.result is then
            ' returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
