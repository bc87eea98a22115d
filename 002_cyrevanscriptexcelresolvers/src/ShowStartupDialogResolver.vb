' Gives scripts read and write access to the Excel application's ShowStartupDialog flag. The
' resolver is exported as an IElementResolver and adds one action during metadata initialization.
' That action runs only when the previous step produced an application object. A read returns the
' flag as a Boolean result, and a write stores the converted value and hands back the application
' unchanged as the result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice
Imports namei = cyrevan.core.Name

''' <summary>
''' 指定是否在应用程序启动时显示“开始”对话框。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowStartupDialogResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Attributes 0 is passed to the only action this resolver registers.
        Dim action = New action_application_showstartupdialog(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowStartupDialog"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showstartupdialog"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showstartupdialog"
        End Get
    End Property

    ''' <summary>
    ''' 呈现为文字的 ShowStartupDialog 。
    ''' </summary>
    Public Class action_application_showstartupdialog
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                        ByVal scope As Scope, _
                        ByVal context As ElementContext, _
                        ByVal accessor As ElementAccessor) As Boolean
            ' Any other type id, including other Excel objects, makes CanHandle return False, so
            ' Execute is not reached for them.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                        ByVal scope As Scope,
                                        ByVal context As ElementContext,
                                        ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The script value is converted with BooleanVal and then
                ' ScriptUtils.UndoubleQuotes, and the resulting String is what gets assigned.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal())
                Dim xvalue = accessor.prev.result.Obj
                xvalue.ShowStartupDialog = value
                ' Returning the previous result keeps the application as the chain's current
                ' object after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xvalue = accessor.prev.result.Obj
                Dim r = xvalue.ShowStartupDialog
                ' On a read the flag is wrapped with BooleanType so the result carries the Boolean
                ' type id declared in ResultTypeIds.
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
