' Exposes a script element that reads or writes the Caption property on eleven kinds of Excel
' object. InitializeMetadata registers one nested action per subject type. When an element is
' evaluated, an action's CanHandle compares the type id of the previous element's result with the
' single subject type that action accepts. The matching Execute then reads or assigns Caption
' through late binding on accessor.prev.result.Obj. A read wraps the value as a new string or
' object result, while a write hands back the previous result unchanged so the script can keep
' working on the same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can discover it without any code here constructing it by name.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CaptionResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list with one action per supported subject type, passing
    ''' Nothing as the attributes of each. Each CanHandle is an equality test on a distinct type id,
    ''' so at most one action accepts a given subject and the order of additions does not decide
    ''' which one runs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Unlike the other ten actions, this one is read-only: its Execute never tests
        ' isSettingValue.
        _actions.Add(New action_action_caption(Nothing))
        _actions.Add(New action_application_caption(Nothing))
        _actions.Add(New action_axistitle_caption(Nothing))
        _actions.Add(New action_characters_caption(Nothing))
        _actions.Add(New action_charttitle_caption(Nothing))
        _actions.Add(New action_cubefield_caption(Nothing))
        _actions.Add(New action_datalabel_caption(Nothing))
        _actions.Add(New action_displayunitlabel_caption(Nothing))
        _actions.Add(New action_pivotfield_caption(Nothing))
        _actions.Add(New action_pivotitem_caption(Nothing))
        ' The window entry is the only action whose result type is ObjectType rather than
        ' StringType, which is why ResultTypeIds lists both ids.
        _actions.Add(New action_window_caption(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Caption"
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared, so other code can read the key without an instance; TypeId below forwards to
    ''' it, so changing this string also changes every instance's TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.caption"
        End Get
    End Property

    ''' <summary>
    ''' A comma-joined list of the same eleven subject type ids that the actions in
    ''' InitializeMetadata accept, in the same order and with no spaces between entries. Keep the
    ''' two in step when adding or removing an action, so the advertised subjects match the actions
    ''' that can handle them.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelActionType.Id + "," + ExcelApplicationType.Id + "," + ExcelAxisTitleType.Id + "," + ExcelCharactersType.Id + "," + ExcelChartTitleType.Id + "," + ExcelCubeFieldType.Id + "," + ExcelDataLabelType.Id + "," + ExcelDisplayUnitLabelType.Id + "," + ExcelPivotFieldType.Id + "," + ExcelPivotItemType.Id + "," + ExcelWindowType.Id
        End Get
    End Property

    ''' <summary>
    ''' The two result kinds the actions produce: StringType for ten of them and ObjectType for the
    ''' window action, joined as StringType.Id followed by a comma and ObjectType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id + "," + ObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "caption"
        End Get
    End Property

    ' Action: action as string
    Public Class action_action_caption
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base constructor receives the action name, the attributes (Nothing when created by
        ''' InitializeMetadata), the subject type id it accepts and the result type id it produces.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("action", attributes, ExcelActionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the previous element resolved to an ExcelActionType result.
            ' accessor.prev and its result must not be Nothing, or this member access throws
            ' NullReferenceException.
            If accessor.prev.result.TypeId = ExcelActionType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Always performs a read, even when the accessor is setting a value, because no branch
        ''' here tests isSettingValue. Caption is looked up at run time on a plain Object, so a
        ''' subject without that member raises MissingMemberException.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Excel.CommandBarControl
            Dim subject As Object = accessor.prev.result.Obj

            ' Excel.CommandBarControl -> String
            Dim result As String = subject.Caption

            ' Convert to String
            accessor.result = StringType.Result(result)
            ' The accessor carries both the wrapped result and the resolved flag, and the same
            ' result is also returned to the caller.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ' Application: application as string
    Public Class action_application_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        ''' <summary>
        ''' Matches only ExcelApplicationType, so a subject of any other registered type falls to
        ''' its own action.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Chooses between writing and reading on accessor.isSettingValue. Example read: if Caption
        ''' returns "Sales", accessor.result becomes StringType.Result("Sales"), resolved becomes
        ''' True, and that same wrapped value is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' On a write, the incoming value is taken as a string through StrVal and passed
                ' through ScriptUtils.UndoubleQuotes before it is assigned to the Excel object.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.Application
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.Application
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                ' A write creates no new result. Reusing prev.result means the next element in the
                ' chain still acts on the application object rather than on the string that was
                ' just stored.
                accessor.resolved = True
            Else
                ' Excel.Application
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.Application -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' Axes: axis as string
    Public Class action_axistitle_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject type is ExcelAxisTitleType. The code reads and writes Caption on
            ' whatever object that result wraps, whatever the inline comments below say about
            ' Axis.
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Same write-or-read split as the application action. A write leaves accessor.result
        ''' pointing at the axis title's own result, so the caption can be set and then further
        ''' members chained on the same title.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.Axis
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.Axis
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.Axis
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.Axis -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' Characters: characters as string
    Public Class action_characters_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("characters", attributes, ExcelCharactersType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCharactersType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The characters subject is handled like the others. Caption is resolved by name at run
        ''' time, so this action compiles regardless of the object's actual COM type.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.Characters
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.Characters
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.Characters
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.Characters -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' ChartTitle: charttitle as string
    Public Class action_charttitle_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The chart title caption is read into a String local before wrapping, so the late-bound
        ''' value is converted to String at that assignment.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.ChartTitle
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.ChartTitle
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.ChartTitle
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.ChartTitle -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' CubeField: cubefield as string
    Public Class action_cubefield_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cubefield", attributes, ExcelCubeFieldType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The cube field action follows the common pattern. The write path never reads the old
        ''' caption, and the read path never touches accessor.value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.CubeField
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.CubeField
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.CubeField
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.CubeField -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' DataLabel: datalabel as string
    Public Class action_datalabel_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' For data labels, a read produces a fresh StringType result, while a write returns the
        ''' existing ExcelDataLabelType result, so the result type of this step depends on
        ''' isSettingValue.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.DataLabel
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.DataLabel
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.DataLabel
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.DataLabel -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' DisplayUnitLabel: displayunitlabel as string
    Public Class action_displayunitlabel_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The display unit label action writes the unquoted StrVal directly to Caption, and any
        ''' exception raised by the late-bound assignment propagates to the caller uncaught.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.DisplayUnitLabel
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.DisplayUnitLabel
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.DisplayUnitLabel
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.DisplayUnitLabel -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' PivotField: pivotfield as string
    Public Class action_pivotfield_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The pivot field caption follows the same read/write paths. After a successful write,
        ''' resolved is True and the previous pivot field result is returned unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.PivotField
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.PivotField
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.PivotField
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.PivotField -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' PivotItem: pivotitem as string
    Public Class action_pivotitem_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The pivot item caption is handled identically to the pivot field one, apart from the
        ''' subject type id tested in CanHandle.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                ' Excel.PivotItem
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.PivotItem
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.PivotItem
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.PivotItem -> String
                Dim result As String = subject.Caption

                ' Convert to String
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

    ' Window: window as object
    Public Class action_window_caption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type here is ObjectType, not StringType, matching the Object-typed read
            ' in Execute below.
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Differs from the string actions in two places: a write passes accessor.value.AnyVal to
        ''' UndoubleQuotes instead of StrVal, and a read keeps Caption as an Object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The result of UndoubleQuotes is stored in a String local, so the value assigned
                ' to the window's Caption is always a string, whatever kind AnyVal held.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                ' Excel.Window
                Dim subject As Object = accessor.prev.result.Obj

                ' store string -> Excel.Window
                subject.Caption = value

                ' Return same object to enable drill-down functionality for script
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Excel.Window
                Dim subject As Object = accessor.prev.result.Obj

                ' Excel.Window -> Object
                Dim result As Object = subject.Caption

                ' Convert to Object
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If


            Return accessor.result
        End Function
    End Class

End Class
