' Resolves msoMetaPropertyTypeFillInChoice to the integer 7 on a subject typed
' OfficeMsoMetaPropertyTypeType. InitializeMetadata registers one Readonly action. That action
' accepts the element only when it has no arguments. Its Execute stores the constant IntegerType
' result in the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' MEF finds this class through the Export under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class msoMetaPropertyTypeFillInChoiceResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single Readonly action is the element's only registered behaviour.
        Dim noparamAction As New action_noparam(ResolverActionAttributes.Readonly)
        _actions.Add(noparamAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoMetaPropertyTypeFillInChoice"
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
            ' The id uses the "office.msometapropertytype." prefix and the lowercased element
            ' name.
            Return "office.msometapropertytype.msometapropertytypefillinchoice"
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
            ' Example: msoMetaPropertyTypeFillInChoice written bare has Has0Params True and
            ' returns True; when Has0Params is False, False is returned.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' 7 is distinct from Choice's 2, so the two choice-related names resolve to different
            ' numbers under this subject type.
            Dim actionResult As Result = IntegerType.Result(7)
            accessor.result = actionResult
            ' resolved is set only after result holds the value, and accessor.result is what gets
            ' returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#End Region
End Class
