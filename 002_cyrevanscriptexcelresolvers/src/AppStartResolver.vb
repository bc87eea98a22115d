' Starts a new Excel instance through COM and hands it back to the script as an Excel application
' value. The resolver is exported to the composition container as an IElementResolver.
' InitializeMetadata registers its single action, which accepts only a parameterless access. That
' action either wraps the started application or yields a null result if starting fails.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class AppStartResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelApplicationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any access that carries parameters makes this action decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim oApp As Object = Nothing
            Try
                ' CreateObject builds the application from its ProgID through late binding, so no
                ' Excel types are needed at compile time; setting Visible shows its window.
                oApp = CreateObject("Excel.Application", "")
                oApp.Visible = True
                accessor.result = ExcelApplicationType.Result(oApp)
                accessor.resolved = True
            Catch
                accessor.result = Result.Null
                accessor.resolved = True
            Finally
            End Try
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim actNoParam As New action_noparam(Nothing)
        _actions.Add(actNoParam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AppStart"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.appstart"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "appstart"
        End Get
    End Property

End Class
