' Resolves msoMetaPropertyTypeBusinessData to the integer 20 for a subject typed
' OfficeMsoMetaPropertyTypeType, with no arguments allowed. Its single Readonly action is
' registered in InitializeMetadata. When CanHandle admits the element, Execute writes the constant
' onto the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Exporting under IElementResolver lets MEF composition include this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeBusinessDataResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeBusinessData"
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
            ' Shares the "office.msometapropertytype." prefix with the other meta-property
            ' constant resolvers.
            Return "office.msometapropertytype.msometapropertytypebusinessdata"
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
            ' Example: msoMetaPropertyTypeBusinessData used bare has Has0Params True and is
            ' accepted; when Has0Params is False, it is declined.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 20 stands apart from the 1 to 7 used by the other meta-property constants in this
            ' document, so it does not collide with any of them.
            Dim actionResult As Result = IntegerType.Result(20)
            accessor.result = actionResult
            ' Storing result first and setting resolved second leaves the accessor complete before
            ' the stored value is returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
