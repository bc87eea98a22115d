' Gives scripts Boolean read and write access to the application's DisplayRecentFiles setting. The
' MEF-exported resolver adds one nested action to _actions. That action matches only when the
' previous element evaluated to the application, then assigns or reads the flag on the object it
' finds in the previous result. Name, SubjectTypeIds, ResultTypeIds, Id, TypeId and ImageKeys
' describe the resolver and keep the same application-to-Boolean typing as the action.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Application.DisplayRecentFiles
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayRecentFilesResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                     Application                                    '
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim action_application_displayrecentfiles = New action_application_displayrecentfiles(0)
        _actions.Add(action_application_displayrecentfiles)
    End Sub

    Public Class action_application_displayrecentfiles
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registered as "application", mapping an ExcelApplicationType subject to a
            ' BooleanType result.
            MyBase.New("application", attributes, excel.ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The type id of the previous result is the only test. Anything other than the
            ' application type is declined.
            If accessor.prev.result.TypeId = excel.ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                      ByVal scope As Scope, ByVal context As ElementContext, _
                                      ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' When assigning, the script value passes through ScriptUtils.UndoubleQuotes
                ' before it is written to the application.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim app = accessor.prev.result.Obj
                app.DisplayRecentFiles = value
                ' The step's result after a write is still the application, not the Boolean just
                ' written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim app = accessor.prev.result.Obj
                Dim value = app.DisplayRecentFiles
                ' Reading returns the current setting wrapped as a Boolean result, and resolved is
                ' set so the step counts as handled.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayRecentFiles"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Application is the only subject type, in line with the single registered action.
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displayrecentfiles"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayrecentfiles"
        End Get
    End Property
End Class
