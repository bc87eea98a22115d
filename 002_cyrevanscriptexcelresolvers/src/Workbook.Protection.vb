' Exposes the protection-related properties of Excel charts, worksheets and chart objects to the
' script engine as named elements. Each outer class is a resolver that MEF exports under
' IElementResolver, and its InitializeMetadata fills the inherited _actions list with one nested
' action per subject type it supports. During evaluation, the accessor's prev.result holds the
' subject produced by the previous step. Each action's CanHandle selects a subject by comparing
' its TypeId. Execute then reads the property on the underlying object through late binding; for
' ProtectData, ProtectFormatting and ProtectChartObject it can also write the property. The
' outcome is stored in accessor.result and accessor.resolved is set, and the accessor is the state
' handed back to the caller.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' Resolves ProtectContents for two subject kinds, a chart and a worksheet, and returns a boolean
''' result in both cases. The Export attribute lets a MEF container discover this class as an
''' IElementResolver without a direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ProtectContentsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the per-subject actions in the inherited _actions list, each built with attributes
    ''' 0, with the chart action added before the worksheet one. Each CanHandle compares against a
    ''' different type id, so at most one of the two matches a given subject, as long as
    ''' ExcelChartType.Id and ExcelWorksheetType.Id differ.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()
        Dim self As New action_chart_protectcontents(0)
        Me._actions.Add(self)
        ' Despite its name, actionList holds a single action instance, the second entry added to
        ' _actions.
        Dim actionList = New action_worksheet_protectcontents(0)
        Me._actions.Add(actionList)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ProtectContents"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined ids of the accepted subject types, chart first and then worksheet, matching the
    ''' two actions registered in InitializeMetadata. An action added for a new subject type needs
    ''' its id added here too, to keep the two in step.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every action in this resolver produces a boolean, so only BooleanType's id is reported.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance. TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.protectcontents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "protectcontents"
        End Get
    End Property

    ''' <summary>
    ''' Handles ProtectContents when the previous step produced a chart. It only reads the property
    ''' and never consults accessor.isSettingValue, so the read path runs in every case.
    ''' </summary>
    Public Class action_chart_protectcontents
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the label "chart", the caller's attributes, the accepted subject type id and
            ' the boolean result type id to ElementResolverAction.
            MyBase.New("chart", attributes, ExcelChartType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Accepts only a previous result carrying the chart type id. For example, a worksheet
            ' subject makes this return False, leaving the call to the worksheet action.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Pulls the raw object out of the previous result and reads ProtectContents on it. Because
        ''' chart is typed As Object, the access is late-bound, so a missing member fails at run
        ''' time rather than at compile time. The value is wrapped by BooleanType.Result, stored on
        ''' the accessor and flagged as resolved before being returned, so the caller gets the same
        ''' outcome from the return value or from the accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim chart As Object = accessor.prev.result.Obj
            Dim result As Object = chart.ProtectContents
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Worksheet counterpart of the chart action above, with the same flow, the label "worksheet"
    ''' and the worksheet type id.
    ''' </summary>
    Public Class action_worksheet_protectcontents
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Matches only when the previous result's TypeId is the worksheet type id.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads ProtectContents from the worksheet object by late binding and wraps the value as a
        ''' boolean result. Like the chart action, it never writes.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim worksheet As Object = accessor.prev.result.Obj
            Dim result As Object = worksheet.ProtectContents
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves ProtectData for charts only. Unlike the read-only resolvers in this file, its action
''' can also assign the property.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ProtectDataResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers just the chart action, in line with SubjectTypeIds, which lists only the chart
    ''' type id.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()
        Dim self As New action_chart_protectdata(0)
        Me._actions.Add(self)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ProtectData"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.protectdata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "protectdata"
        End Get
    End Property

    ''' <summary>
    ''' Chart action for ProtectData that serves both reads and assignments, chosen by
    ''' accessor.isSettingValue.
    ''' </summary>
    Public Class action_chart_protectdata
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Branches on accessor.isSettingValue. For an assignment, the property is written and the
        ''' chart itself becomes the result. For a read, the current flag is wrapped as a boolean.
        ''' Both branches mark the accessor resolved, so the shared Return gives back whichever
        ''' result was set.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The boolean value of the incoming script value is passed through
                ' ScriptUtils.UndoubleQuotes first. The late-bound setter receives that outcome
                ' unchanged, so any conversion to the property's own type happens at run time.
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim chart As Object = accessor.prev.result.Obj
                chart.ProtectData = s
                ' Reusing prev.result makes the assignment evaluate to the chart rather than the
                ' new flag. Its TypeId stays the chart id, so a following step's CanHandle still
                ' sees a chart.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim chart As Object = accessor.prev.result.Obj
                ' Read branch: a late-bound get of ProtectData, wrapped by BooleanType.Result just
                ' as in the read-only actions.
                Dim result As Object = chart.ProtectData
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolves ProtectDrawingObjects for charts and worksheets. It is read-only in both cases and uses
''' the same two-action layout as ProtectContentsResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ProtectDrawingObjectsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Chart action first, worksheet action second. Their CanHandle checks target different type
    ''' ids, so the order does not decide which one matches.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()
        Dim self As New action_chart_protectdrawingobjects(0)
        Me._actions.Add(self)
        Dim actionList = New action_worksheet_protectdrawingobjects(0)
        Me._actions.Add(actionList)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ProtectDrawingObjects"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Lists the same two subject types as the actions registered above.
            Return ExcelChartType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.protectdrawingobjects"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "protectdrawingobjects"
        End Get
    End Property

    Public Class action_chart_protectdrawingobjects
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Late-bound read of ProtectDrawingObjects from the chart, wrapped as a boolean result and
        ''' marked resolved. accessor.isSettingValue is not consulted here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim chart As Object = accessor.prev.result.Obj
            Dim result As Object = chart.ProtectDrawingObjects
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_protectdrawingobjects
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same read as the chart action, taken from the worksheet object found in the previous
        ''' result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim worksheet As Object = accessor.prev.result.Obj
            Dim result As Object = worksheet.ProtectDrawingObjects
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves ProtectFormatting for charts only, with a single action that can both read and assign
''' the property.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ProtectFormattingResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is registered, matching the single chart id in SubjectTypeIds.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()
        Dim self As New action_chart_protectformatting(0)
        Me._actions.Add(self)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ProtectFormatting"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.protectformatting"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "protectformatting"
        End Get
    End Property

    Public Class action_chart_protectformatting
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Same read/write split as the ProtectData action. An assignment writes the UndoubleQuotes
        ''' outcome of the boolean value to ProtectFormatting and leaves the chart as the result. A
        ''' read returns the flag wrapped as a boolean.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim chart As Object = accessor.prev.result.Obj
                chart.ProtectFormatting = s
                ' The result stays the chart subject, so the expression can be followed by further
                ' chart steps.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim chart As Object = accessor.prev.result.Obj
                Dim result As Object = chart.ProtectFormatting
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Resolves ProtectionMode for charts and worksheets. Both actions only read the property.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ProtectionModeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Chart action added first, worksheet action second, each tied to its own subject type id.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()
        Dim self As New action_chart_protectionmode(0)
        Me._actions.Add(self)
        Dim actionList = New action_worksheet_protectionmode(0)
        Me._actions.Add(actionList)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ProtectionMode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.protectionmode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "protectionmode"
        End Get
    End Property

    Public Class action_chart_protectionmode
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Late-bound read of ProtectionMode from the chart object. The value is wrapped as a
        ''' boolean result and the accessor is flagged resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim chart As Object = accessor.prev.result.Obj
            Dim result As Object = chart.ProtectionMode
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_worksheet_protectionmode
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Worksheet variant of the same read, with the value wrapped as a boolean result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim worksheet As Object = accessor.prev.result.Obj
            Dim result As Object = worksheet.ProtectionMode
            accessor.result = BooleanType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves ProtectChartObject for a single chart object and for a chart objects collection. Both
''' actions support reading and assigning.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ProtectChartObjectResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The single chart object action is added first, then the one for the collection, and each
    ''' matches only its own type id.
    ''' </summary>
    Protected Overloads Overrides Sub InitializeMetadata()
        Dim self As New action_chartobject_protectchartobject(0)
        Me._actions.Add(self)
        Dim action1 As New action_chartobjects_protectchartobject(0)
        Me._actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ProtectChartObject"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Single chart object id followed by the collection id, mirroring the two actions.
            Return ExcelChartObjectType.Id & "," & ExcelChartObjectsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.protectchartobject"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "protectchartobject"
        End Get
    End Property

    Public Class action_chartobject_protectchartobject
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' On an assignment, the UndoubleQuotes outcome of the boolean value is written to
        ''' ProtectChartObject and the chart object itself is kept as the result for chaining. On a
        ''' read, the property value is returned as a boolean result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim chartobject As Object = accessor.prev.result.Obj
                chartobject.ProtectChartObject = s
                ' Keeping prev.result preserves the chart object type id for whatever step comes
                ' next.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim chartobject As Object = accessor.prev.result.Obj
                Dim result As Object = chartobject.ProtectChartObject
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Class action_chartobjects_protectchartobject
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads or assigns the late-bound ProtectChartObject member on the collection object
        ''' itself. No loop over the items happens here, and what the collection does with the value
        ''' is up to that object. A set returns the collection as the result, and a read returns the
        ''' flag as a boolean.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim s = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim chartobjects As Object = accessor.prev.result.Obj
                chartobjects.ProtectChartObject = s
                ' Like the single-object action, an assignment evaluates to the collection subject
                ' rather than the written value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim chartobjects As Object = accessor.prev.result.Obj
                Dim result As Object = chartobjects.ProtectChartObject
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves Protection on a worksheet. Unlike the other resolvers in this file, its result is an
''' object of ExcelProtectionType, not a boolean.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ProtectionResolver
    Inherits AbstractExcelResolver

    Protected Overloads Overrides Sub InitializeMetadata()
        ' Only the worksheet action is registered, matching the single subject id below.
        Dim self As New action_worksheet_protection(0)
        Me._actions.Add(self)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Protection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The reported result type is ExcelProtectionType's id, so a following step whose
            ' CanHandle checks for that id can take the returned value as its subject.
            Return ExcelProtectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.protection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "protection"
        End Get
    End Property

    Public Class action_worksheet_protection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The fourth argument is the protection type id, keeping the action's declared result
            ' type consistent with ResultTypeIds.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelProtectionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Matches only a previous result whose TypeId is the worksheet type id.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads the worksheet's Protection member by late binding and wraps it with
        ''' ExcelProtectionType.Result instead of BooleanType. The result therefore carries the
        ''' protection type id declared in the constructor. This action never writes, and it marks
        ''' the accessor resolved before returning.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim worksheet As Object = accessor.prev.result.Obj
            Dim result As Object = worksheet.Protection
            accessor.result = ExcelProtectionType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
