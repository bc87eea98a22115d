' Script expressions use these resolvers to reach the Excel members AutoFill,
' AutoFilterDateGrouping, AutoFilterMode, AutoFilter and AutoFit on ranges, windows, worksheets
' and list objects. Each resolver is exported through MEF and registers one or more nested actions
' in _actions from InitializeMetadata. An action's CanHandle checks the type id of the previous
' accessor step's result. Its Execute takes that result's Obj, forwards the member call or
' property access to it, and wraps what comes back in a typed script result. Execute then sets
' accessor.resolved. Property-style actions branch on accessor.isSettingValue, while method-style
' actions branch on how many parameters the accessor carries.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The Export attribute lets a MEF composition container find this class as an IElementResolver,
''' with no explicit registration elsewhere.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutoFillResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single range action together with its parameter descriptions. The Add order
    ''' has to match the param1/param2 order that Execute reads.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_range_autofill(0)

        ' Destination is added first, so it is described as param1; Type is added second and
        ' becomes param2.
        action.Add(New ElementResolverParameter("Destination", ExcelRangeType.Id, False))
        action.Add(New ElementResolverParameter("Type", ExcelXlAutoFillTypeType.Id, False))

        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "AutoFill"
        End Get
    End Property

    ''' <summary>
    ''' Only a range subject is declared, which matches the one action whose CanHandle accepts only
    ''' ExcelRangeType.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    ''' <summary>
    ''' This is shared so other code can refer to the resolver's id without an instance, and TypeId
    ''' below returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.autofill"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The image key is the lower-cased member name, following the same pattern as every other
    ''' resolver here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "autofill"
        End Get
    End Property

    ''' <summary>
    ''' Adapts Range.AutoFill. The base constructor gets the subject type (range) and the result
    ''' type (generic object) that this action declares.
    ''' </summary>
    Public Class action_range_autofill
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' The action is chosen only when the preceding step produced an ExcelRangeType result.
        ''' Execute relies on this when it treats prev.result.Obj as a range.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' The branch depends on the argument count: one argument calls AutoFill(Destination), and
        ''' two arguments add the fill Type.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.Has1Params Then
                ' The call is made on whatever object the previous step returned, and its return
                ' value is wrapped as a generic ObjectType result.
                Dim sender = accessor.prev.result.Obj
                Dim Destination = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj = sender.AutoFill(Destination)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                ' With two arguments, param2 is converted the same way as param1 and passed in as
                ' the fill type.
                Dim sender = accessor.prev.result.Obj
                Dim Destination = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Type = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj = sender.AutoFill(Destination, Type)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            End If

            ' If neither the one-argument nor the two-argument branch matched, result and resolved
            ' are left untouched, and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Exposes the window's AutoFilterDateGrouping as a readable and writable property. No parameters
''' are registered because it is reached by plain get or set, not by a call.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutoFilterDateGroupingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_window_autofilterdategrouping(0)


        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "AutoFilterDateGrouping"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.autofilterdategrouping"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "autofilterdategrouping"
        End Get
    End Property

    ''' <summary>
    ''' Accepts only ExcelWindowType subjects and declares a Boolean result.
    ''' </summary>
    Public Class action_window_autofilterdategrouping
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For an assignment, the incoming Boolean is written to the window. Otherwise the
            ' current value is read back.
            If accessor.isSettingValue Then
                ' CStr of a Boolean gives the text "True" or "False". That text goes through
                ' UndoubleQuotes before it is assigned to the property.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim sender = accessor.prev.result.Obj
                sender.AutoFilterDateGrouping = value
                ' After a set, the result stays as the window itself rather than the assigned
                ' value, so the chain can continue on the same window.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim sender = accessor.prev.result.Obj
                Dim obj = sender.AutoFilterDateGrouping
                ' The value read back is wrapped as a BooleanType result, which matches
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Follows the same get/set pattern as AutoFilterDateGrouping, but its subject is a worksheet and
''' the member is AutoFilterMode.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutoFilterModeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheet_autofiltermode(0)


        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "AutoFilterMode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.autofiltermode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "autofiltermode"
        End Get
    End Property

    Public Class action_worksheet_autofiltermode
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The Boolean is turned into "True" or "False" text and then passed through
                ' UndoubleQuotes, the same way as the window setter.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim sender = accessor.prev.result.Obj
                sender.AutoFilterMode = value
                ' A set returns the worksheet result unchanged, so a following step still sees an
                ' ExcelWorksheetType subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim sender = accessor.prev.result.Obj
                Dim obj = sender.AutoFilterMode
                ' A read produces a BooleanType result from the worksheet's current
                ' AutoFilterMode.
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' The one script name AutoFilter is served by three actions. Which one runs depends on the type of
''' the preceding result: list object, range or worksheet.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutoFilterResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The list-object action is registered first, then the range action, then the worksheet
    ''' action. Each action's CanHandle matches a different type id, so at most one of them accepts
    ''' a given subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_listobject_autofilter(0)

        _actions.Add(action)

        Dim action1 As New action_range_autofilter(0)

        ' These five descriptions are positional and line up with param1 to param5 in
        ' action_range_autofilter.Execute, so the Add calls must stay in this order.
        action1.Add(New ElementResolverParameter("Field", ObjectType.Id, False))
        action1.Add(New ElementResolverParameter("Criteria1", ObjectType.Id, False))
        action1.Add(New ElementResolverParameter("Operator", ExcelXlAutoFilterOperatorType.Id, False))
        action1.Add(New ElementResolverParameter("Criteria2", ObjectType.Id, False))
        action1.Add(New ElementResolverParameter("VisibleDropDown", ObjectType.Id, False))

        _actions.Add(action1)

        Dim action2 As New action_worksheet_autofilter(0)

        _actions.Add(action2)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "AutoFilter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The three subject ids are joined with commas, one for each action. For example, a
            ' worksheet subject matches the third id and is served by action_worksheet_autofilter.
            Return ExcelListObjectType.Id & "," & ExcelRangeType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' List objects and worksheets produce an ExcelAutoFilterType result, and the range
            ' form produces a generic ObjectType result, so both ids are listed.
            Return ExcelAutoFilterType.Id & "," & ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.autofilter"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "autofilter"
        End Get
    End Property

    ''' <summary>
    ''' Reads the list object's AutoFilter member and wraps it as ExcelAutoFilterType, so later
    ''' steps can treat it as an autofilter object.
    ''' </summary>
    Public Class action_listobject_autofilter
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelAutoFilterType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sender = accessor.prev.result.Obj
            ' No parameters are read here, and any arguments the accessor carries are ignored.
            Dim obj = sender.AutoFilter
            accessor.result = ExcelAutoFilterType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Adapts the range form of AutoFilter, which takes between zero and five arguments.
    ''' </summary>
    Public Class action_range_autofilter
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Zero parameters reads AutoFilter with no arguments. Each further branch passes one
            ' more parsed argument, in the registered order: Field, Criteria1, Operator,
            ' Criteria2, VisibleDropDown.
            If accessor.Has0Params Then
                Dim sender = accessor.prev.result.Obj
                Dim obj = sender.AutoFilter
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then
                Dim sender = accessor.prev.result.Obj
                Dim Field = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim obj = sender.AutoFilter(Field)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            ElseIf accessor.Has2Params Then
                Dim sender = accessor.prev.result.Obj
                Dim Field = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj = sender.AutoFilter(Field, Criteria1)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            ElseIf accessor.Has3Params Then
                ' For example, a call with three arguments ends up here and invokes
                ' AutoFilter(Field, Criteria1, Operator). Criteria2 and VisibleDropDown are not
                ' passed at all.
                Dim sender = accessor.prev.result.Obj
                Dim Field = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim [Operator] = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim obj = sender.AutoFilter(Field, Criteria1, [Operator])
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            ElseIf accessor.Has4Params Then
                Dim sender = accessor.prev.result.Obj
                Dim Field = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim [Operator] = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim obj = sender.AutoFilter(Field, Criteria1, [Operator], Criteria2)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            ElseIf accessor.Has5Params Then
                ' All five arguments are converted by ParseAccessorParam and passed positionally
                ' in the same order as the descriptions in InitializeMetadata.
                Dim sender = accessor.prev.result.Obj
                Dim Field = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Criteria1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim [Operator] = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Criteria2 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim VisibleDropDown = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim obj = sender.AutoFilter(Field, Criteria1, [Operator], Criteria2, VisibleDropDown)
                accessor.result = ObjectType.Result(obj)
                accessor.resolved = True

            End If

            ' If the argument count matched none of the branches, the accessor's result and
            ' resolved flag are returned as they were.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Mirrors the list-object action, but is selected for ExcelWorksheetType subjects and also
    ''' produces an ExcelAutoFilterType result.
    ''' </summary>
    Public Class action_worksheet_autofilter
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelAutoFilterType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sender = accessor.prev.result.Obj
            ' Each call to this action invokes the member without arguments, whatever the accessor
            ' carries.
            Dim obj = sender.AutoFilter
            accessor.result = ExcelAutoFilterType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Adapts Range.AutoFit as a single action for range subjects with a generic object result. No
''' parameters are registered.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AutoFitResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_range_autofit(0)


        _actions.Add(action)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "AutoFit"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.autofit"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "autofit"
        End Get
    End Property

    Public Class action_range_autofit
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True Else Return False
        End Function

        ''' <summary>
        ''' Calls AutoFit on the preceding range without arguments and wraps whatever it returns as
        ''' an ObjectType result, so a later step can continue from that value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim sender = accessor.prev.result.Obj
            Dim obj = sender.AutoFit
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
