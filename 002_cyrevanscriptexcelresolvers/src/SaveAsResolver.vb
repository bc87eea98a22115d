' Registers a script element called "SaveAs" that saves a chart, workbook or worksheet object
' produced by an earlier step of a script expression. The resolver declares one action per subject
' type and lists each action's named parameters in InitializeMetadata, filling the inherited
' _actions collection. At run time a host asks each action's CanHandle whether the previous step's
' result has its type id, then calls Execute. Execute picks a branch by argument count, parses
' every argument, and makes a late-bound SaveAs call on the subject. It then hands the subject's
' own result on as this step's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container importing that contract can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SaveAsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Runs once per resolver to describe the three actions and their parameters. The order in
    ''' which parameters are added matches the positional order that the matching Execute passes to
    ''' SaveAs, so reordering these lines would make the metadata describe the wrong argument slots.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
#Region "chart"
        ' Every action here is built with ResolverActionAttributes.None, so none of them asks the
        ' base class for any special handling flag.
        Dim action_chart_saveas = New action_chart_saveas(ResolverActionAttributes.None)
        ' Filename is typed as StringType for charts, and every later chart parameter is typed as
        ' ObjectType. Each descriptor passes the same False flag as its third argument.
        Dim param1 = New ElementResolverParameter("Filename", StringType.Id, False)
        action_chart_saveas.Add(param1)
        ' Parameter order is FileFormat, Password, WriteResPassword, ReadOnlyRecommended,
        ' CreateBackup, AddToMru, TextCodepage, TextVisualLayout, Local. Together with Filename
        ' that is ten slots, the same ten arguments that action_chart_saveas.Execute can pass
        ' positionally.
        Dim param2 = New ElementResolverParameter("FileFormat", ObjectType.Id, False)
        action_chart_saveas.Add(param2)
        Dim param3 = New ElementResolverParameter("Password", ObjectType.Id, False)
        action_chart_saveas.Add(param3)
        Dim param4 = New ElementResolverParameter("WriteResPassword", ObjectType.Id, False)
        action_chart_saveas.Add(param4)
        Dim param5 = New ElementResolverParameter("ReadOnlyRecommended", ObjectType.Id, False)
        action_chart_saveas.Add(param5)
        Dim param6 = New ElementResolverParameter("CreateBackup", ObjectType.Id, False)
        action_chart_saveas.Add(param6)
        Dim param7 = New ElementResolverParameter("AddToMru", ObjectType.Id, False)
        action_chart_saveas.Add(param7)
        Dim param8 = New ElementResolverParameter("TextCodepage", ObjectType.Id, False)
        action_chart_saveas.Add(param8)
        Dim param9 = New ElementResolverParameter("TextVisualLayout", ObjectType.Id, False)
        action_chart_saveas.Add(param9)
        Dim param10 = New ElementResolverParameter("Local", ObjectType.Id, False)
        action_chart_saveas.Add(param10)
        ' The chart action is registered first, ahead of the workbook and worksheet actions. Each
        ' action's CanHandle tests a different subject type id, so at most one of the three
        ' accepts a given subject.
        _actions.Add(action_chart_saveas)
#End Region

#Region "workbook"
        ' The workbook action describes twelve parameters, two more than the chart and worksheet
        ' actions, and it is the only one whose Execute also accepts a call with no arguments.
        Dim action_workbook_saveas = New action_workbook_saveas(ResolverActionAttributes.None)
        ' Unlike the chart and worksheet variants, the workbook Filename is declared as
        ' ObjectType, not StringType.
        Dim paramw1 = New ElementResolverParameter("Filename", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw1)
        Dim paramw2 = New ElementResolverParameter("FileFormat", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw2)
        Dim paramw3 = New ElementResolverParameter("Password", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw3)
        Dim paramw4 = New ElementResolverParameter("WriteResPassword", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw4)
        Dim paramw5 = New ElementResolverParameter("ReadOnlyRecommended", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw5)
        Dim paramw6 = New ElementResolverParameter("CreateBackup", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw6)
        ' AccessMode is the only parameter in this resolver that uses a dedicated enumeration type
        ' id, ExcelXlSaveAsAccessModeType, and not the generic ObjectType. It sits in slot seven,
        ' so it is the seventh argument passed to SaveAs.
        Dim paramw7 = New ElementResolverParameter("AccessMode", ExcelXlSaveAsAccessModeType.Id, False)
        action_workbook_saveas.Add(paramw7)
        ' ConflictResolution and AccessMode occupy slots seven and eight only in the workbook
        ' list. For a workbook, AddToMru therefore moves to slot nine, TextCodepage to ten,
        ' TextVisualLayout to eleven and Local to twelve.
        Dim paramw8 = New ElementResolverParameter("ConflictResolution", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw8)
        Dim paramw9 = New ElementResolverParameter("AddToMru", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw9)
        Dim paramw10 = New ElementResolverParameter("TextCodepage", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw10)
        Dim paramw11 = New ElementResolverParameter("TextVisualLayout", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw11)
        Dim paramw12 = New ElementResolverParameter("Local", ObjectType.Id, False)
        action_workbook_saveas.Add(paramw12)
        ' The workbook action is added second, after the chart action.
        _actions.Add(action_workbook_saveas)
#End Region

#Region "worksheet"
        ' The worksheet parameter list is the same as the chart list in names, types and order,
        ' which is why the two Execute methods have identical branches.
        Dim action_worksheet_saveas = New action_worksheet_saveas(ResolverActionAttributes.None)
        ' As with charts, the worksheet Filename is StringType and all nine later parameters are
        ' ObjectType.
        Dim params1 = New ElementResolverParameter("Filename", StringType.Id, False)
        action_worksheet_saveas.Add(params1)
        Dim params2 = New ElementResolverParameter("FileFormat", ObjectType.Id, False)
        action_worksheet_saveas.Add(params2)
        Dim params3 = New ElementResolverParameter("Password", ObjectType.Id, False)
        action_worksheet_saveas.Add(params3)
        Dim params4 = New ElementResolverParameter("WriteResPassword", ObjectType.Id, False)
        action_worksheet_saveas.Add(params4)
        Dim params5 = New ElementResolverParameter("ReadOnlyRecommended", ObjectType.Id, False)
        action_worksheet_saveas.Add(params5)
        Dim params6 = New ElementResolverParameter("CreateBackup", ObjectType.Id, False)
        action_worksheet_saveas.Add(params6)
        Dim params7 = New ElementResolverParameter("AddToMru", ObjectType.Id, False)
        action_worksheet_saveas.Add(params7)
        Dim params8 = New ElementResolverParameter("TextCodepage", ObjectType.Id, False)
        action_worksheet_saveas.Add(params8)
        Dim params9 = New ElementResolverParameter("TextVisualLayout", ObjectType.Id, False)
        action_worksheet_saveas.Add(params9)
        Dim params10 = New ElementResolverParameter("Local", ObjectType.Id, False)
        action_worksheet_saveas.Add(params10)
        ' The worksheet action is added last, completing the three entries this method puts into
        ' _actions.
        _actions.Add(action_worksheet_saveas)
#End Region

    End Sub

    ''' <summary>
    ''' Name is the element name that scripts use to invoke this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SaveAs"
        End Get
    End Property

    ''' <summary>
    ''' SubjectTypeIds reports every subject type the resolver accepts as one comma-separated
    ''' string, and it lists the same three type ids that the nested actions check in CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The ids are joined with "," and no spaces, in the order chart, workbook, worksheet.
            ' With ids A, B and C, the result is "A,B,C".
            Return ExcelChartType.Id & "," &
                    ExcelWorkbookType.Id & "," &
                    ExcelWorksheetType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared result type is EmptyType.Id, meaning the element advertises no new value. Each
    ''' Execute, however, stores the subject's previous result back on the accessor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared Id gives callers the resolver's type key without an instance, and TypeId below
    ''' returns the same string from an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.saveas"
        End Get
    End Property

    ''' <summary>
    ''' TypeId forwards to the shared Id, so both always return "excel.saveas".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' ImageKeys returns a single key string, "saveas".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "saveas"
        End Get
    End Property

    ''' <summary>
    ''' Handles SaveAs when the preceding result is a chart. The action accepts one to ten
    ''' arguments, and a call with no arguments or with more than ten matches no branch in Execute.
    ''' </summary>
    Public Class action_chart_saveas
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action name "chart", the caller's attributes, the
            ' subject type id this action works on, and EmptyType.Id as its result type.
            MyBase.New("chart", attributes, ExcelChartType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the previous element's result carries ExcelChartType.Id. The
        ''' method reads accessor.prev.result directly, so it expects the accessor to already hold a
        ''' preceding result.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            ' The test compares type id strings exactly. For example, a workbook result fails this
            ' test and can be taken by action_workbook_saveas instead.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Dispatches on the number of script arguments, from one to ten. Every branch follows the
        ''' same pattern: read the subject object, parse each argument with
        ''' ScriptUtils.ParseAccessorParam, call SaveAs with exactly that many arguments, then mark
        ''' the step resolved. For any other count no branch runs, so accessor.resolved is left as
        ''' it was and the existing accessor.result is returned unchanged.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            ' The branches are tested in order from one argument upward, and the first HasNParams
            ' check that is true decides which SaveAs arity is used.
            If accessor.Has1Params Then
                ' The subject is held as Object, so the SaveAs call below is late-bound. The
                ' member is looked up on the runtime object when the call happens, not checked
                ' when the code is compiled.
                Dim subject As Object = accessor.prev.result.Obj
                ' Each raw accessor argument goes through ScriptUtils.ParseAccessorParam, and only
                ' the parsed value reaches SaveAs.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' With one argument, only slot one (Filename) is supplied, and the remaining slots
                ' are left to the callee. If the late-bound call throws, the exception leaves
                ' Execute before the two lines below run, so the step is not marked resolved.
                subject.SaveAs(param1)
                ' The result passed on is the subject's own result object. A later element in the
                ' chain can keep working on the same chart after saving it.
                accessor.result = accessor.prev.result
                ' resolved is set only after SaveAs has returned, so a step is flagged as handled
                ' only when the save call itself completed.
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two arguments fill Filename and FileFormat, matching the first two descriptors
                ' registered in InitializeMetadata.
                subject.SaveAs(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                subject.SaveAs(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                subject.SaveAs(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments stop at ReadOnlyRecommended, so CreateBackup and the later slots
                ' are not passed.
                subject.SaveAs(param1, param2, param3, param4, param5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                subject.SaveAs(param1, param2, param3, param4, param5, param6)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments is the largest call this action makes, and it passes every chart
                ' parameter from Filename to Local in metadata order.
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' Returns whatever accessor.result now holds: the subject's result after a matched
            ' branch, or the accessor's earlier value when no branch matched.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles SaveAs when the preceding result is a workbook. It covers zero to twelve arguments,
    ''' the widest range of the three actions.
    ''' </summary>
    Public Class action_workbook_saveas
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action name "workbook", the caller's attributes,
            ' the workbook type id as subject and EmptyType.Id as result.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the previous result's TypeId equals ExcelWorkbookType.Id,
        ''' using the same direct read of accessor.prev.result as the chart action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same dispatch pattern as the chart action, extended with a zero-argument branch and with
        ''' eleven- and twelve-argument branches. Any count above twelve matches nothing and leaves
        ''' the accessor unresolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            ' The zero-argument branch exists only for workbooks. Here SaveAs is called with every
            ' slot left to the callee, and no value is parsed.
            If accessor.Has0Params Then
                Dim subject As Object = accessor.prev.result.Obj
                ' This is a late-bound call on Object, and the accessor is updated only after it
                ' returns without throwing.
                subject.SaveAs()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' A single argument fills the workbook Filename slot, which the metadata declares
                ' as ObjectType, so the parsed value is passed on without a string type being
                ' declared.
                subject.SaveAs(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                subject.SaveAs(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                subject.SaveAs(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                subject.SaveAs(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                subject.SaveAs(param1, param2, param3, param4, param5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                subject.SaveAs(param1, param2, param3, param4, param5, param6)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven arguments end at AccessMode, the slot the metadata types as
                ' ExcelXlSaveAsAccessModeType. For example, a call with seven arguments passes
                ' Filename through AccessMode and leaves ConflictResolution and the later slots
                ' unset.
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments reach TextCodepage for a workbook, because the workbook-only slots
                ' seven and eight shift the chart-style names two places later.
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven arguments run through TextVisualLayout, and this arity is handled only by
                ' the workbook action.
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve arguments is the full workbook list, Filename through Local, and it is
                ' the largest SaveAs call made anywhere in this resolver.
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' As in the other actions, this returns the subject's result after a successful
            ' branch, or the unchanged accessor.result when the argument count matched no branch.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles SaveAs when the preceding result is a worksheet. Its branches are the same as the
    ''' chart action's, accepting one to ten arguments.
    ''' </summary>
    Public Class action_worksheet_saveas
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action name "worksheet", the caller's attributes,
            ' the worksheet type id as subject and EmptyType.Id as result.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the previous result's TypeId equals ExcelWorksheetType.Id,
        ''' and it reads accessor.prev.result without any further checks.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver,
                                            scope As Scope,
                                            context As ElementContext,
                                            accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Mirrors the chart Execute: one to ten arguments are parsed and passed positionally to a
        ''' late-bound SaveAs. A zero-argument call, or one with more than ten arguments, is left
        ''' unresolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver,
                                          scope As Scope,
                                          context As ElementContext,
                                          accessor As ElementAccessor) As Object

            ' Worksheets have no zero-argument branch, so at least a Filename argument must be
            ' supplied for this action to resolve.
            If accessor.Has1Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The parsed Filename is the only argument passed here. Any exception from the
                ' late-bound call propagates before result and resolved are set.
                subject.SaveAs(param1)
                ' Passing the previous result through lets the script keep operating on the same
                ' worksheet after the save.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                subject.SaveAs(param1, param2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                subject.SaveAs(param1, param2, param3)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                subject.SaveAs(param1, param2, param3, param4)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                subject.SaveAs(param1, param2, param3, param4, param5)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                subject.SaveAs(param1, param2, param3, param4, param5, param6)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim subject As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments cover every worksheet parameter, Filename through Local, in the
                ' order registered in InitializeMetadata.
                subject.SaveAs(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If

            ' Returns the subject's result after a matched branch, or the accessor's prior result
            ' when the argument count matched no branch.
            Return accessor.result
        End Function
    End Class

End Class
