Imports System.ComponentModel.Composition
Imports cyrevan.script.common

' http://msdn.microsoft.com/en-us/library/office/ff839066(v=office.15).aspx

<Export(GetType(IElementResolver))>
Public Class PivotTableWizardResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Action for a script call made on an existing pivot table. It runs the wizard on that
    ''' table and hands the same table back, so the script can keep chaining calls on it.
    ''' </summary>
    Class action_pivottable_pivottablewizard
        Inherits ElementResolverAction

        ''' <summary>
        ''' The attributes come from InitializeMetadata, which passes
        ''' ResolverActionAttributes.None.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The third argument is the subject type, and it must stay equal to the id that
            ' CanHandle below compares against. If the two drifted apart, the action would be
            ' registered for one type while accepting a different one.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Takes the call only when the value it is made on is a pivot table.
        ''' action_worksheet_pivottablewizard tests the worksheet type id, so the two actions
        ''' never claim the same subject.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Reads the type id from the wrapper produced by the previous step of the chain.
            ' accessor.prev and accessor.prev.result must both be set before this runs, because
            ' reading TypeId through a Nothing reference raises NullReferenceException instead of
            ' returning False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            ' Any other id, the worksheet id for example, ends here with False. The method only
            ' reads the accessor, so answering False leaves the accessor exactly as it was.
            Return False
        End Function

        ''' <summary>
        ''' Dispatches on the number of script arguments. Each branch passes exactly that many
        ''' positional arguments, so trailing arguments the script leaves out are never sent and
        ''' the spreadsheet's own defaults apply to them. Argument N always lands in the Nth
        ''' parameter of PivotTableWizard, so a script cannot skip an earlier argument to set a
        ''' later one. With more than sixteen arguments no branch runs: accessor.resolved is
        ''' left as it was and whatever accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Visual Basic tests the If and ElseIf conditions in order and runs only the first one
            ' that is True. For example, a call with three arguments fails the tests for zero, one
            ' and two and enters the Has3Params branch. That branch fills SourceType, SourceData
            ' and TableDestination, and the thirteen later wizard parameters stay unsent.
            If accessor.Has0Params Then
                ' Pivt is declared As Object, so the call below is late bound and resolved
                ' against the COM object at run time. This needs Option Strict Off, and a
                ' wrong member name or argument shows up only as a run-time exception.
                Dim Pivt As Object = accessor.prev.result.Obj
                ' The wizard's return value is dropped here. The result set below is the
                ' incoming pivot table itself.
                Pivt.PivotTableWizard()
                ' result and resolved are set only after the call returns. If PivotTableWizard
                ' throws, the exception leaves Execute before either is touched.
                accessor.result = accessor.prev.result
                ' Marks the call as handled. It is written after result, so any code that sees
                ' resolved as True also finds the pivot table wrapper already in result.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                ' Obj is the raw spreadsheet object held inside the wrapper. Only this raw object
                ' receives the late-bound call. The wrapper itself, accessor.prev.result, is what
                ' the branch hands back afterwards.
                Dim Pivt As Object = accessor.prev.result.Obj
                ' Every script argument goes through ScriptUtils.ParseAccessorParam before it
                ' reaches the COM call. The same conversion applies at every position,
                ' matching the uniform ObjectType registration in InitializeMetadata.
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Worked case: a script that passes one argument gets exactly one positional
                ' argument here, SourceType, after parsing. SourceData and the fourteen parameters
                ' after it are left out of the call entirely rather than filled with placeholder
                ' values.
                Pivt.PivotTableWizard(SourceType)
                ' Copies the reference to the same wrapper, so its TypeId is still
                ' ExcelPivotTableType.Id. A later call in the chain, such as a second
                ' PivotTableWizard call on the same table, therefore passes this action's
                ' CanHandle test again.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' Each branch reads accessor.prev.result.Obj on its own instead of sharing one
                ' read placed above the If chain. As a result, a call with more than sixteen
                ' arguments does not read the subject at all inside Execute.
                Dim Pivt As Object = accessor.prev.result.Obj
                ' Arguments are parsed from param1 upward. If parsing param2 throws, param1 has
                ' already been parsed, but no PivotTableWizard call has been made yet.
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two arguments fill SourceType and SourceData only. The other fourteen wizard
                ' parameters are not passed at all.
                Pivt.PivotTableWizard(SourceType, SourceData)
                ' The hand-back is the same as in the smaller branches. The incoming wrapper
                ' becomes the result, not anything derived from SourceType or SourceData.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' The three-argument branch repeats the fetch-parse-call-assign sequence of the
                ' branches above, with one more parsed local.
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' With three arguments, the call stops at TableDestination. TableName, the fourth
                ' parameter, can only be supplied by a script that passes at least four arguments.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' A four-argument call lands here. The four locals below are parsed before the
                ' spreadsheet object is invoked.
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four arguments end at TableName. Because positions are fixed, a script that
                ' wants to set only a table name still has to send values for SourceType,
                ' SourceData and TableDestination first.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' RowGrand is the fifth position. A five-argument call reaches it and stops before
                ' ColumnGrand.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments send both RowGrand and ColumnGrand. A script cannot send
                ' ColumnGrand on its own, since this branch also forwards the first five values
                ' exactly as the script gave them.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' SaveData is the seventh position. Everything after it, from HasAutoFormat
                ' through Connection, is omitted in this branch.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments reach HasAutoFormat. The argument list is the seven-argument
                ' list plus one more name, in the same order.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' The argument list continues on the next line. A comma at the end of a line lets
                ' Visual Basic continue the statement implicitly, so both lines form a single call
                ' with nine arguments ending in AutoPage.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat,
                                      AutoPage)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Reserved sits in the tenth position and is passed through like any other
                ' argument. A script has to supply something here to reach BackgroundQuery and
                ' the later parameters.
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments end with Reserved. Counting check: SourceType is position 1 and
                ' AutoPage is position 9, so Reserved is position 10. That is the same position it
                ' holds in the parameter list registered in InitializeMetadata.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat,
                                      AutoPage, Reserved)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven arguments add BackgroundQuery in position eleven. The ten values in front
                ' of it are forwarded exactly as in the ten-argument branch.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat,
                                      AutoPage, Reserved, BackgroundQuery)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve arguments add OptimizeCache. Every local is parsed before the call, so
                ' all twelve conversions finish before the spreadsheet object is invoked.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat,
                                      AutoPage, Reserved, BackgroundQuery, OptimizeCache)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim PageFieldOrder As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen arguments add PageFieldOrder. The call text is the twelve-argument call
                ' with one name appended, so a change to any earlier position has to be copied
                ' into every branch from here up to sixteen.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat,
                                      AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim PageFieldOrder As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim PageFieldWrapCount As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen arguments add PageFieldWrapCount as the fourteenth position.
                ' PageFieldOrder stays thirteenth, as it was in the branch above.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat,
                                      AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder, PageFieldWrapCount)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim PageFieldOrder As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim PageFieldWrapCount As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim ReadData As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen arguments add ReadData. Only Connection is left out of this call.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat,
                                      AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder, PageFieldWrapCount, ReadData)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                Dim Pivt As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim PageFieldOrder As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim PageFieldWrapCount As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim ReadData As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Connection is parsed last. With sixteen arguments, every wizard parameter
                ' receives a value from the script and none is left to the spreadsheet's own
                ' default.
                Dim Connection As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' Sixteen is the last branch and matches the sixteen parameters registered for
                ' this action in InitializeMetadata.
                Pivt.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat,
                                      AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder, PageFieldWrapCount, ReadData,
                                      Connection)
                ' Even with all sixteen arguments, the result is the incoming wrapper. In every
                ' branch of this action, whatever the wizard returns is discarded.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' Returns accessor.result rather than a local, so the caller sees the same value
            ' stored on the accessor, including when no branch ran.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Action for a script call made on a worksheet. Unlike the pivot table action, its result
    ''' is the pivot table the wizard returns, wrapped as ExcelPivotTableType so later calls in
    ''' the script can resolve against it.
    ''' </summary>
    Class action_worksheet_pivottablewizard
        Inherits ElementResolverAction

        ''' <summary>
        ''' attributes is forwarded unchanged to the base constructor. InitializeMetadata creates
        ''' this action with ResolverActionAttributes.None, the same value it gives the pivot table
        ''' action.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is a worksheet and the result type is pivot table, which matches
            ' what Execute stores in accessor.result.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelPivotTableType.Id)
        End Sub

        ''' <summary>
        ''' Only worksheet subjects reach this action. Pivot table subjects are left to
        ''' action_pivottable_pivottablewizard.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This mirrors the pivot table test: the subject's TypeId must equal
            ' ExcelWorksheetType.Id. Like the other CanHandle, it needs accessor.prev.result to be
            ' set, or the property read throws.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            ' A pivot table subject returns False here. The pivot table action's CanHandle is the
            ' one that returns True for that id.
            Return False
        End Function

        ''' <summary>
        ''' Uses the same argument-count dispatch as the pivot table action. N script arguments
        ''' go to the first N wizard parameters in order, and more than sixteen leaves the
        ''' accessor unchanged.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This is the same ordered If and ElseIf chain as in the pivot table action.
            ' Supporting one more wizard parameter would therefore mean a new branch here, a new
            ' branch in the other Execute, and two new Add calls in InitializeMetadata.
            If accessor.Has0Params Then
                ' sheet is the raw worksheet object taken from the previous step's wrapper. The
                ' new pivot table wrapper built below replaces that wrapper as the result.
                Dim sheet As Object = accessor.prev.result.Obj
                ' There are no parentheses here. Because the binding is late, this still
                ' invokes PivotTableWizard with no arguments, and its return value is kept.
                Dim pivot As Object = sheet.PivotTableWizard
                ' Whatever the wizard returns is wrapped as it is. Nothing here checks it
                ' before it becomes the new result.
                accessor.result = ExcelPivotTableType.Result(pivot)
                ' After this line, accessor.result holds a pivot table wrapper rather than the
                ' worksheet wrapper it came from. A following call in the chain is therefore
                ' checked against the pivot table type id.
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Worked case: one script argument produces a call with SourceType only. Whatever
                ' the spreadsheet returns for that call is held in pivot until it is wrapped.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType)
                ' Here the result is built from the wizard's return value, not copied from
                ' accessor.prev. This is the one step that differs from the pivot table
                ' action.
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                ' As in the other action, the worksheet object is fetched inside the branch, only
                ' after the argument count has selected the branch.
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Two arguments send SourceType and SourceData. TableDestination and every later
                ' position are omitted, so they take whatever the spreadsheet uses when they are
                ' not given.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' With three arguments, the positions match the three-argument branch of the pivot
                ' table action one for one.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Four arguments end with TableName. Both actions register TableName fourth, so a
                ' script passes it in the same slot whichever subject it starts from.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Five arguments end with RowGrand. The four values before it are forwarded in the
                ' order they were parsed.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments end with ColumnGrand. This call still fits on one line, while the
                ' later branches wrap onto continuation lines.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                ' Seven arguments end with SaveData. HasAutoFormat and the positions after it are
                ' not sent.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' From here on, the argument list spans lines through implicit continuation after
                ' a trailing comma. The eighth argument, HasAutoFormat, sits on the continuation
                ' line.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                ' Nine arguments end with AutoPage, which is carried on the continuation line
                ' together with HasAutoFormat.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat, AutoPage)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                ' Ten arguments end with Reserved. The continuation line carries HasAutoFormat,
                ' AutoPage and Reserved.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat, AutoPage, Reserved)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven arguments end with BackgroundQuery in position eleven, after Reserved.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat, AutoPage, Reserved, BackgroundQuery)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                ' Twelve arguments end with OptimizeCache. Each value is parsed before this call
                ' starts.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat, AutoPage, Reserved, BackgroundQuery, OptimizeCache)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim PageFieldOrder As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                ' Thirteen arguments end with PageFieldOrder. The rest of the list matches the
                ' twelve-argument call.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat, AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim PageFieldOrder As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim PageFieldWrapCount As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' Fourteen arguments end with PageFieldWrapCount. This call wraps over three
                ' lines.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat, AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder,
                                                             PageFieldWrapCount)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim PageFieldOrder As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim PageFieldWrapCount As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim ReadData As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen arguments end with ReadData. Only Connection is left for the spreadsheet
                ' to default.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat, AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder,
                                                             PageFieldWrapCount, ReadData)
                accessor.result = ExcelPivotTableType.Result(pivot)
                accessor.resolved = True
            ElseIf accessor.Has16Params Then
                Dim sheet As Object = accessor.prev.result.Obj
                Dim SourceType As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim SourceData As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim TableDestination As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim TableName As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim RowGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ColumnGrand As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim SaveData As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim HasAutoFormat As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim AutoPage As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Reserved As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim BackgroundQuery As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim OptimizeCache As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim PageFieldOrder As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim PageFieldWrapCount As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim ReadData As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                Dim Connection As Object = ScriptUtils.ParseAccessorParam(accessor.param16)
                ' All sixteen positions are filled, in the order of the sixteen Add calls made for
                ' this action in InitializeMetadata.
                Dim pivot As Object = sheet.PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData,
                                                             HasAutoFormat, AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder,
                                                             PageFieldWrapCount, ReadData, Connection)
                ' Every branch in this action wraps the return value with
                ' ExcelPivotTableType.Result, so the kind of result does not depend on how many
                ' arguments the script sent.
                accessor.result = ExcelPivotTableType.Result(pivot)
                ' As in the other action, resolved is set only after the COM call and the
                ' wrapping both succeed.
                accessor.resolved = True
            End If
            ' Returning the field rather than the local pivot gives one exit for both paths: the
            ' case where a branch ran and the case where none did.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' MEF creates the exported resolver through this parameterless constructor. The actions
    ''' are built later, in InitializeMetadata.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Registers both actions and their parameters. For each action, the Add calls follow the
    ''' same order in which Execute reads param1 to param16. Reordering one without the other
    ''' would send script arguments to the wrong wizard parameter.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' /***** COMMON METHODS *********/ 
        ' public expression PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat, 
        ' AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder, PageFieldWrapCount, ReadData, Connection )
        Dim pivottablewizard As action_pivottable_pivottablewizard = New action_pivottable_pivottablewizard(ResolverActionAttributes.None)
        ' All sixteen parameters are registered with ObjectType.Id and the same False flag. No
        ' value is narrowed to a specific type here, so a type mismatch surfaces only when the
        ' late-bound call runs.
        Dim SourceType = New ElementResolverParameter("SourceType", ObjectType.Id, False)
        ' The first Add fixes position one. Execute reads param1 as SourceType, so this must stay
        ' the first parameter added to this action.
        pivottablewizard.Add(SourceType)
        ' This is the second position, paired with param2 and SourceData in Execute.
        Dim SourceData = New ElementResolverParameter("SourceData", ObjectType.Id, False)
        pivottablewizard.Add(SourceData)
        ' The third position is paired with param3 and TableDestination.
        Dim TableDestination = New ElementResolverParameter("TableDestination", ObjectType.Id, False)
        pivottablewizard.Add(TableDestination)
        ' The fourth position is paired with param4, which both Execute methods pass as TableName.
        Dim TableName = New ElementResolverParameter("TableName", ObjectType.Id, False)
        pivottablewizard.Add(TableName)
        Dim RowGrand = New ElementResolverParameter("RowGrand", ObjectType.Id, False)
        pivottablewizard.Add(RowGrand)
        Dim ColumnGrand = New ElementResolverParameter("ColumnGrand", ObjectType.Id, False)
        pivottablewizard.Add(ColumnGrand)
        Dim SaveData = New ElementResolverParameter("SaveData", ObjectType.Id, False)
        pivottablewizard.Add(SaveData)
        Dim HasAutoFormat = New ElementResolverParameter("HasAutoFormat", ObjectType.Id, False)
        pivottablewizard.Add(HasAutoFormat)
        Dim AutoPage = New ElementResolverParameter("AutoPage", ObjectType.Id, False)
        pivottablewizard.Add(AutoPage)
        ' Reserved is added tenth, matching param10 in Execute. It is registered with the same
        ' type id and flag as every other parameter.
        Dim Reserved = New ElementResolverParameter("Reserved", ObjectType.Id, False)
        pivottablewizard.Add(Reserved)
        ' BackgroundQuery is the eleventh entry. A script reaches it only by sending eleven or
        ' more arguments.
        Dim BackgroundQuery = New ElementResolverParameter("BackgroundQuery", ObjectType.Id, False)
        pivottablewizard.Add(BackgroundQuery)
        Dim OptimizeCache = New ElementResolverParameter("OptimizeCache", ObjectType.Id, False)
        pivottablewizard.Add(OptimizeCache)
        Dim PageFieldOrder = New ElementResolverParameter("PageFieldOrder", ObjectType.Id, False)
        pivottablewizard.Add(PageFieldOrder)
        ' PageFieldWrapCount is the fourteenth entry and pairs with param14.
        Dim PageFieldWrapCount = New ElementResolverParameter("PageFieldWrapCount", ObjectType.Id, False)
        pivottablewizard.Add(PageFieldWrapCount)
        Dim ReadData = New ElementResolverParameter("ReadData", ObjectType.Id, False)
        ' ReadData is the fifteenth entry and pairs with param15. Only Connection comes after it.
        pivottablewizard.Add(ReadData)
        ' Connection is the sixteenth and last parameter. It pairs with the Has16Params branch
        ' in action_pivottable_pivottablewizard.
        Dim Connection = New ElementResolverParameter("Connection", ObjectType.Id, False)
        pivottablewizard.Add(Connection)

        ' The two actions are told apart by the subject type tested in their CanHandle
        ' methods, not by the order they are added.
        _actions.Add(pivottablewizard)

        ' /***** COMMON METHODS *********/ 
        ' public expression PivotTableWizard(SourceType, SourceData, TableDestination, TableName, RowGrand, ColumnGrand, SaveData, HasAutoFormat, 
        ' AutoPage, Reserved, BackgroundQuery, OptimizeCache, PageFieldOrder, PageFieldWrapCount, ReadData, Connection )

        Dim worksheet_pivottablewizard As action_worksheet_pivottablewizard = New action_worksheet_pivottablewizard(ResolverActionAttributes.None)
        ' The W suffix keeps these names apart from the locals declared above for the first
        ' action. Both sets live in the same procedure, and Visual Basic does not allow the
        ' same local name twice in one scope.
        Dim SourceTypeW = New ElementResolverParameter("SourceType", ObjectType.Id, False)
        ' New ElementResolverParameter objects are created here rather than reusing the ones added
        ' to the first action. Each action therefore holds its own sixteen parameter objects.
        worksheet_pivottablewizard.Add(SourceTypeW)
        Dim SourceDataW = New ElementResolverParameter("SourceData", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(SourceDataW)
        Dim TableDestinationW = New ElementResolverParameter("TableDestination", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(TableDestinationW)
        Dim TableNameW = New ElementResolverParameter("TableName", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(TableNameW)
        Dim RowGrandW = New ElementResolverParameter("RowGrand", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(RowGrandW)
        Dim ColumnGrandW = New ElementResolverParameter("ColumnGrand", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(ColumnGrandW)
        Dim SaveDataW = New ElementResolverParameter("SaveData", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(SaveDataW)
        Dim HasAutoFormatW = New ElementResolverParameter("HasAutoFormat", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(HasAutoFormatW)
        Dim AutoPageW = New ElementResolverParameter("AutoPage", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(AutoPageW)
        Dim ReservedW = New ElementResolverParameter("Reserved", ObjectType.Id, False)
        ' ReservedW is tenth in this list, matching param10 in the worksheet Execute.
        worksheet_pivottablewizard.Add(ReservedW)
        Dim BackgroundQueryW = New ElementResolverParameter("BackgroundQuery", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(BackgroundQueryW)
        Dim OptimizeCacheW = New ElementResolverParameter("OptimizeCache", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(OptimizeCacheW)
        Dim PageFieldOrderW = New ElementResolverParameter("PageFieldOrder", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(PageFieldOrderW)
        Dim PageFieldWrapCountW = New ElementResolverParameter("PageFieldWrapCount", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(PageFieldWrapCountW)
        Dim ReadDataW = New ElementResolverParameter("ReadData", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(ReadDataW)
        ' This list must stay identical in length and order to the one registered for the
        ' pivot table action, since both Execute methods read the arguments the same way.
        Dim ConnectionW = New ElementResolverParameter("Connection", ObjectType.Id, False)
        worksheet_pivottablewizard.Add(ConnectionW)

        ' This is the second and last entry this method adds to _actions. Together with the first,
        ' the resolver holds one action for each subject type named in SubjectTypeIds.
        _actions.Add(worksheet_pivottablewizard)

    End Sub

    ''' <summary>
    ''' The returned name is the same text as the spreadsheet member that both Execute methods
    ''' invoke late bound.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotTableWizard"
        End Get
    End Property

    ''' <summary>
    ''' The returned value is the pivot table id, a comma, then the worksheet id, with no spaces
    ''' added. Its order matches the order in which the actions are added in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-separated list naming both subject types, one for each action registered
            ' in InitializeMetadata.
            Return ExcelPivotTableType.Id + "," + ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only the pivot table type is listed, because both actions end with a pivot table
            ' in accessor.result.
            Return ExcelPivotTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared so it can be read without an instance. TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' This literal is the resolver's identity. Because TypeId returns Id, editing this one
            ' string changes both values together.
            Return "excel.pivottablewizard"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' ImageKeys returns a single key with no comma. Its text matches Name apart from letter case.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivottablewizard"
        End Get
    End Property
End Class
