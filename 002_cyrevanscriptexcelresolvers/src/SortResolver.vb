' Gives scripts a Sort step for five kinds of Excel object: autofilter, list object, query table,
' range and worksheet, with one nested action for each. The resolver is exported for composition
' as an IElementResolver. InitializeMetadata fills the inherited _actions list, and the type-id
' properties state which subjects it accepts and which result kinds it can produce. At run time an
' action's CanHandle compares the previous step's result type id with its own subject id. Execute
' then takes that step's object, calls Sort on it through late binding, wraps the value and marks
' the accessor resolved. Only the range action forwards script arguments; the other four call Sort
' with none.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Exporting under the IElementResolver contract is what lets a MEF container discover and create
''' this resolver; changing the contract type would hide it from anything importing that interface.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class SortResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Override the base class calls to populate _actions. The order of the Add calls below sets
    ''' the order of the actions in that list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' attr stays Nothing and is passed unchanged to every action constructor, so no action
        ' here receives resolver action attributes.
        Dim attr As ResolverActionAttributes = Nothing
        Dim param As IElementResolverParameter = Nothing

        ' One variable is reused for each action in turn; each instance is added to _actions
        ' before the variable is reassigned, so reassigning does not lose the earlier action.
        Dim action As IElementResolverAction = Nothing

        '' autofilter.sort
        action = New action_autofilter_sort(attr)
        ' Adding to _actions is what makes the action part of this resolver; an action built but
        ' not added is not in its list.
        _actions.Add(action)

        '' listobject.sort
        action = New action_listobject_sort(attr)
        _actions.Add(action)

        '' querytable.sort
        action = New action_querytable_sort(attr)
        _actions.Add(action)

        '' range.sort
        action = New action_range_sort(attr)
        ' Only the range action declares parameters, fifteen in all, and each is created with
        ' False as its third argument. Keep this order in step with action_range_sort.Execute,
        ' which forwards the script's arguments strictly by position.
        param = New ElementResolverParameter("Key1", ObjectType.Id, False)
        action.Add(param)
        ' Order parameters are typed with the sort-order type id, while key, Type, OrderCustom and
        ' MatchCase entries use the generic object type id.
        param = New ElementResolverParameter("Order1", ExcelXlSortOrderType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Key2", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Type", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Order2", ExcelXlSortOrderType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Key3", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Order3", ExcelXlSortOrderType.Id, False)
        action.Add(param)
        ' Header, Orientation, SortMethod and the three DataOption entries each get their own
        ' Excel enumeration type id instead of the generic object id.
        param = New ElementResolverParameter("Header", ExcelXlYesNoGuessType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("OrderCustom", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("MatchCase", ObjectType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("Orientation", ExcelXlSortOrientationType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("SortMethod", ExcelXlSortMethodType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("DataOption1", ExcelXlSortDataOptionType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("DataOption2", ExcelXlSortDataOptionType.Id, False)
        action.Add(param)
        param = New ElementResolverParameter("DataOption3", ExcelXlSortDataOptionType.Id, False)
        action.Add(param)
        ' The range action is added only after all fifteen parameters are attached to it.
        _actions.Add(action)

        '' worksheet.sort
        action = New action_worksheet_sort(attr)
        ' The worksheet action takes no parameters and is added last.
        _actions.Add(action)

    End Sub

    ''' <summary>
    ''' Name this resolver reports; the shared Id below is a separate string.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Sort"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the five subject type ids, one for each action, with no spaces between
    ''' them. Supporting a new subject kind means appending its id here as well as adding an action
    ''' whose CanHandle checks for it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAutoFilterType.Id & "," & ExcelListObjectType.Id & "," & ExcelQueryTableType.Id & "," & ExcelRangeType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    ''' <summary>
    ''' Two result kinds. Autofilter, list object, query table and worksheet actions produce the
    ''' sort type, and the range action produces the plain object type, matching the result ids
    ''' passed to their base constructors.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelSortType.Id & "," & ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId below returns it, so the instance
    ''' and shared values cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sort"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Image key reported for this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sort"
        End Get
    End Property

    ''' <summary>
    ''' Action for autofilter subjects. It ignores any script arguments and wraps Sort's value as a
    ''' sort result.
    ''' </summary>
    Public Class action_autofilter_sort
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base constructor arguments are the action name, the attributes passed in (Nothing
            ' from InitializeMetadata), the subject type id accepted and the result type id
            ' produced.
            MyBase.New("autofilter", attributes, ExcelAutoFilterType.Id, ExcelSortType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the previous step's result carries the autofilter type id.
            ' accessor.prev and its result must be set, since reading TypeId through Nothing
            ' raises NullReferenceException.
            If accessor.prev.result.TypeId = ExcelAutoFilterType.Id Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is the object produced by the previous step; CanHandle has already checked its
            ' type id.
            Dim myObj As Object = accessor.prev.result.Obj

            ' myObj is typed Object, so Sort is resolved at run time by late binding, which needs
            ' Option Strict Off. A subject without a Sort member fails here at run time, not at
            ' compile time.
            Dim myResult As Object = myObj.Sort

            ' Wraps the raw value through ExcelSortType.Result, in line with the sort result type
            ' id given to the base constructor.
            accessor.result = ExcelSortType.Result(myResult)

            ' Marks the accessor resolved; the method returns the same wrapped result it stored on
            ' the accessor.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class 'action_autofilter_Sort

    ''' <summary>
    ''' Action for list object subjects. It has the same body as the autofilter action; only the
    ''' name and subject id differ.
    ''' </summary>
    Public Class action_listobject_sort
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelSortType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a previous result whose type id is the list object id.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim myObj As Object = accessor.prev.result.Obj

            ' Late-bound read of Sort with no arguments, wrapped as a sort result below.
            Dim myResult As Object = myObj.Sort

            accessor.result = ExcelSortType.Result(myResult)

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class 'action_listobject_Sort

    ''' <summary>
    ''' Action for query table subjects, following the same no-argument pattern as the autofilter
    ''' action.
    ''' </summary>
    Public Class action_querytable_sort
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelSortType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a previous result whose type id is the query table id.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim myObj As Object = accessor.prev.result.Obj

            ' Late-bound, with no script arguments passed through.
            Dim myResult As Object = myObj.Sort

            accessor.result = ExcelSortType.Result(myResult)

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class 'action_querytable_Sort

    ''' <summary>
    ''' Action for range subjects. It is the only action that forwards script arguments, and it
    ''' wraps the outcome with ObjectType.Result, matching the ObjectType.Id result type given to
    ''' its base constructor.
    ''' </summary>
    Public Class action_range_sort
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type here is the plain object id, unlike the sort id used by the other
            ' four actions.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a previous result whose type id is the range id.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True

            Return False
        End Function

        ''' <summary>
        ''' Picks one branch from the flags Has0Params through Has15Params, tested in ascending
        ''' order so the first true flag wins. In every branch script argument k is parsed by
        ''' ScriptUtils.ParseAccessorParam and passed as positional argument k. For example, three
        ''' script arguments select the Has3Params branch, and param1, param2 and param3 become
        ''' Sort's first, second and third arguments.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim myObj As Object = accessor.prev.result.Obj

                ' With no arguments Sort is invoked late-bound with nothing passed, just as in the
                ' other four actions.
                Dim myResult As Object = myObj.Sort
                accessor.result = ObjectType.Result(myResult)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then
                ' Here the local Key1 is the range from the previous step, the object Sort is
                ' called on, not a parsed script argument. The same holds in every later branch.
                Dim Key1 As Object = accessor.prev.result.Obj
                ' ParseAccessorParam turns the raw accessor parameter into the value handed to
                ' Sort. Each branch parses again from param1, so no parsed value is shared between
                ' branches.
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                ' A late-bound call with one positional argument; Sort's own defaults apply to
                ' every position not passed.
                Dim result As Object = Key1.Sort(Order1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' Two arguments: param1 and param2 fill the first two positions.
                Dim result As Object = Key1.Sort(Order1, Key2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

                ' Three arguments: param3 fills the third position, which the metadata lists as
                ' Key2.
                Dim result As Object = Key1.Sort(Order1, Key2, Type)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has4Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

                ' Four arguments. Each further branch repeats the previous one and appends the
                ' next parameter in order.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has5Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has6Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)

                ' Six arguments. Positions past the sixth stay unpassed and fall back to Sort's
                ' defaults.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has7Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)

                ' Seven arguments: param7 fills the seventh position.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has8Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim OrderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param8)

                ' Eight arguments: param8 is appended in the eighth position.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header, OrderCustom)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has9Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim OrderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim MatchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param9)

                ' Nine arguments: param9 is appended in the ninth position.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header, OrderCustom, MatchCase)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has10Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim OrderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim MatchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param10)

                ' Ten arguments: param10 is appended in the tenth position.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header, OrderCustom, MatchCase, Orientation)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has11Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim OrderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim MatchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim SortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param11)

                ' Eleven arguments: param11 is appended in the eleventh position.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header, OrderCustom, MatchCase, Orientation, SortMethod)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has12Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim OrderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim MatchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim SortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim DataOption1 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)

                ' Twelve arguments: param12 is appended in the twelfth position.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header, OrderCustom, MatchCase, Orientation, SortMethod, DataOption1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has13Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim OrderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim MatchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim SortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim DataOption1 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim DataOption2 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)

                ' Thirteen arguments: param13 is appended in the thirteenth position.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header, OrderCustom, MatchCase, Orientation, SortMethod, DataOption1, DataOption2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has14Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim OrderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim MatchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim SortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim DataOption1 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim DataOption2 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim DataOption3 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)

                ' Fourteen arguments: param14 fills the last position named in the branch locals.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header, OrderCustom, MatchCase, Orientation, SortMethod, DataOption1, DataOption2, DataOption3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            ElseIf accessor.Has15Params Then
                Dim Key1 As Object = accessor.prev.result.Obj
                Dim Order1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Key2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Type As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Order2 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Key3 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim Order3 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim Header As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim OrderCustom As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim MatchCase As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim Orientation As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim SortMethod As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim DataOption1 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim DataOption2 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim DataOption3 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                ' The fifteenth argument has no descriptive local. It is forwarded as the
                ' fifteenth positional argument, after the three data option values.
                Dim Param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)

                ' The widest call passes all fifteen parsed arguments in order. The range object's
                ' Sort must accept that many positional values, or late binding raises an
                ' exception at run time.
                Dim result As Object = Key1.Sort(Order1, Key2, Type, Order2, Key3, Order3, Header, OrderCustom, MatchCase, Orientation, SortMethod, DataOption1, DataOption2, DataOption3, Param15)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True

            End If

            ' When none of the flags is set, no branch runs: this method leaves resolved unset and
            ' returns whatever accessor.result already held.
            Return accessor.result
        End Function
    End Class 'action_range_Sort

    ''' <summary>
    ''' Action for worksheet subjects. It follows the autofilter pattern, differing only in action
    ''' name and subject id.
    ''' </summary>
    Public Class action_worksheet_sort
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelSortType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a previous result whose type id is the worksheet id.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim myObj As Object = accessor.prev.result.Obj

            ' Late-bound call on the worksheet object with no arguments; a missing Sort member
            ' surfaces here at run time.
            Dim myResult As Object = myObj.Sort

            ' Wrapped as a sort result and then marked resolved, in the same order as the other
            ' no-argument actions.
            accessor.result = ExcelSortType.Result(myResult)

            accessor.resolved = True

            Return accessor.result
        End Function
    End Class 'action_worksheet_Sort

End Class
