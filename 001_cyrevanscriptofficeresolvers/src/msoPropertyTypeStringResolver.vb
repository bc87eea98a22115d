' Resolves msoPropertyTypeString, used with no parameters on an OfficeMsoDocPropertiesType
' subject, to the fixed integer 4. The Export attribute lets MEF discover the class as an
' IElementResolver. InitializeMetadata adds one Constant-flagged action_noparam to the inherited
' _actions list. That action's Execute sets the accessor's result and resolved flag, then returns
' the result it stored.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "msoPropertyTypeString Resolver"
<Export(GetType(IElementResolver))> _
Public Class msoPropertyTypeStringResolver
    Inherits AbstractOfficeResolver

    Private Const _Name As String = "msoPropertyTypeString"

    Private Const _Id As String = "office.msodocproperties.msopropertytypestring"

#Region "ctors"
    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Metadata"

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_noparam

        a = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return _Name
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get

    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeMsoDocPropertiesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return _Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region

#Region "Local class action_noparam"
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids passed here mirror SubjectTypeIds and ResultTypeIds; if
            ' only one side is edited, the action and the resolver describe different types.
            MyBase.New("noparam", attributes, OfficeMsoDocPropertiesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter on the accessor makes this return False, so only the bare name
            ' resolves.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 4 is returned on every call, whatever the scope or context. The Result is
            ' kept on the accessor, resolved is set, and that same object is returned.
            Dim r As Result = IntegerType.Result(4)

            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
#End Region
