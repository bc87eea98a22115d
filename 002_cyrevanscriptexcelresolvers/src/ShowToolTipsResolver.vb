' Makes the Excel application's ShowToolTips setting readable and writable from scripts as a
' boolean, through a single action for the application type. CanHandle checks the preceding
' result's type id. Execute either stores the value on the application object and returns that
' object, or returns the current setting as a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class ShowToolTipsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Applies to Excel application results; the subject type id given to the base constructor is
    ''' the same id that CanHandle tests.
    ''' </summary>
    Public Class action_application_showtooltips
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A write stores the boolean on the application object held in Obj and yields the
            ' application element again, so the assignment does not produce the boolean.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowToolTips = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' A read wraps the current setting with BooleanType.Result, and resolved is marked
                ' on both branches.
                With accessor.prev.result.Obj
                    Dim showToolTips = .ShowToolTips
                    accessor.result = BooleanType.Result(showToolTips)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_application_showtooltips(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowToolTips"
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


    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns the same string for
    ''' instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showtooltips"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showtooltips"
        End Get
    End Property
End Class
