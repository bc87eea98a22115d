' Adds a "BreakSideBySide" step for windows-collection results. Its single action invokes the
' member of that name by late binding, with no arguments, and wraps the return value as a
' BooleanType result. It never assigns, and the chain continues on the Boolean rather than on the
' windows object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute makes this resolver discoverable under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BreakSideBySideResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_windows_breaksidebyside(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BreakSideBySide"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The Boolean result id matches the wrapping done in Execute.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.breaksidebyside"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "breaksidebyside"
        End Get
    End Property

    Public Class action_windows_breaksidebyside
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("windows", attributes, ExcelWindowsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only results whose type id is ExcelWindowsType.Id.
            If accessor.prev.result.TypeId = ExcelWindowsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' Late binding resolves BreakSideBySide by name at run time, whether it is a property
            ' or a method without parameters.
            Dim result As Object = prev.BreakSideBySide
            ' The raw return value goes to BooleanType.Result as Object, without a cast.
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
