' Publishes, through a MEF export as IElementResolver, the element that names the XlMailSystem
' type when it is read on an Excel subject. Its one action accepts only a zero-argument access and
' resolves it to a Result tagged with ExcelXlMailSystemType.Id, which is the subject type id that
' the xlMAPI, xlNoMailSystem and xlPowerTalk resolvers declare.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlMailSystemResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes None here, while the constant resolvers in this document pass ConstantResult;
        ' this action is the only entry added to _actions.
        Dim a1 = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The last two ids are the same pair this class reports as SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlMailSystemType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access with one or more parameters is refused, so this resolver handles only the
            ' bare form.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This Result carries only a type id and no value, so the access evaluates to the type
            ' rather than to a number.
            Dim typeResult = New Result()
            typeResult.TypeId = ExcelXlMailSystemType.Id
            accessor.result = typeResult
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlMailSystem"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlMailSystemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Every constant id under this type starts with this prefix, for example
            ' "excel.xlmailsystem.xlmapi".
            Return "excel.xlmailsystem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlmailsystem"
        End Get
    End Property

End Class
