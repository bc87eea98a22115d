' Gives scripts a SetBackgroundPicture call on both Excel charts and worksheets, taking a file
' name and returning nothing. InitializeMetadata registers two actions, one per subject type, each
' with its own Filename string parameter; SubjectTypeIds lists both types. When a script calls the
' method, CanHandle picks the action whose subject type id equals the type id of the previous
' element's result. Execute then forwards the parsed argument to the live object by late binding.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
<Export(GetType(IElementResolver))> _
Public Class SetBackgroundPictureResolver
Inherits AbstractExcelResolver
Sub New()
MyBase.New()
End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_chart_setbackgroundpicture As action_chart_setbackgroundpicture = New action_chart_setbackgroundpicture(Nothing)
        Dim parameter_Filename As ElementResolverParameter = New ElementResolverParameter("Filename", StringType.Id, False)
        action_chart_setbackgroundpicture.Add(parameter_Filename)
        _actions.Add(action_chart_setbackgroundpicture)
        ' The worksheet action gets a separate ElementResolverParameter instance (Filename1)
        ' instead of reusing the chart's, so each action holds its own parameter object with the
        ' same name and type.
        Dim action_worksheet_setbackgroundpicture As action_worksheet_setbackgroundpicture = New action_worksheet_setbackgroundpicture(Nothing)
        Dim parameter_Filename1 As ElementResolverParameter = New ElementResolverParameter("Filename", StringType.Id, False)
        action_worksheet_setbackgroundpicture.Add(parameter_Filename1)
        _actions.Add(action_worksheet_setbackgroundpicture)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetBackgroundPicture"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' EmptyType, because the call produces no value; both actions return
            ' EmptyType.Result() to match.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.setbackgroundpicture"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return SetBackgroundPictureResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setbackgroundpicture"
        End Get
    End Property

    Class action_chart_setbackgroundpicture
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only chart subjects match here; a worksheet subject is taken by the action below.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = (accessor.prev.result.Obj)
            ' param1 carries the Filename argument declared in InitializeMetadata; it is parsed
            ' and passed as Object to the late-bound call.
            Dim Filename As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Any return value is discarded. Errors from the late-bound call are not caught here,
            ' so they propagate to whatever called Execute.
            obj.SetBackgroundPicture(Filename)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Class action_worksheet_setbackgroundpicture
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same flow as the chart action, keyed to the worksheet type id.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj As Object = (accessor.prev.result.Obj)
            Dim Filename As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            obj.SetBackgroundPicture(Filename)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
