Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#Region "XlAutoFilterOperator (XlAutoFilterOperator)"
''' <summary>
''' Exported under the IElementResolver contract so that MEF composition picks the class up.
''' Without the attribute, the container does not offer this constant. Across the auto-filter
''' operator group, the returned values cover 2 through 14 with each used once, so a new or
''' edited constant in this group should not reuse one.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBottom10ItemsResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Identifier in the form excel.&lt;enumeration&gt;.&lt;member&gt;, all in lower case.
    ''' TypeId returns it, so two resolvers sharing an id could not be told apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-case form of the enumeration and member names. Keep it in step with Name
            ' if either changes.
            Return "excel.xlautofilteroperator.xlbottom10items"
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base class hook that fills _actions. Nothing in this file calls it, so
    ''' AbstractExcelResolver decides when it runs and how often. Each run creates a new action
    ''' instance and appends it. Add has no duplicate guard here, so a second run on the same
    ''' instance would append a second noparam action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The Nullary attribute and the Has0Params test in CanHandle both describe a
        ' parameterless call and must stay in step.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        ' _actions belongs to the base class and gets exactly one entry here. action_noparam
        ' is the only route by which this element yields a value.
        _actions.Add(action_noparam)
    End Sub
    ''' <summary>
    ''' Name is the only member that keeps mixed case. Lower-casing it and adding the
    ''' excel.xlautofilteroperator. prefix gives Id exactly: xlBottom10Items becomes
    ''' excel.xlautofilteroperator.xlbottom10items. The same rule holds for every resolver in this
    ''' region, with excel.xlaxiscrosses. as the prefix in the axis-crossing group.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            ' The script-visible name keeps the enumeration member's mixed case, unlike the
            ' lower-case Id.
            Return "xlBottom10Items"
        End Get
    End Property
    ''' <summary>
    ''' Always IntegerType.Id, matching the IntegerType.Result built in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Places the constant under the auto-filter operator enumeration. It must equal the
    ''' subject type id passed to the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id, so the identifier string is written in one place per class.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Reads the Shared property instead of repeating the literal. An edit to Id therefore
            ' also changes TypeId, and the two cannot drift apart for this class.
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Every constant in this file uses the same "constant" image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver has its own nested action_noparam. Inside InitializeMetadata the name
    ''' refers to this nested class, not to a sibling's, even though all of them are spelled the
    ''' same.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' InitializeMetadata always passes Nullary here.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given here are the same pair that the enclosing
            ' resolver reports through SubjectTypeIds and ResultTypeIds. Changing one side
            ' alone makes the action and its resolver disagree about what the element is.
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Decides whether this action takes the call by looking only at the accessor. It assigns
        ''' nothing to the accessor, so result and resolved stay as they were until Execute sets
        ''' them.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a call with no arguments is accepted. With any arguments this returns False
            ' and the action declines the call, so the constant cannot take parameters.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute does not repeat the Has0Params test itself. The parameterless rule holds only
        ''' when the caller asks CanHandle first. Called directly with parameters, it would still
        ''' return 4.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 4 for xlBottom10Items. The action reads nothing from scope, context
            ' or accessor, so every call yields the same integer.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(4)
            ' The result is stored on the accessor before it is flagged resolved. The return
            ' value is then read back from the accessor, so what is returned is what the
            ' accessor holds.
            accessor.result = resultValue
            ' Every call sets the resolved flag. Execute has no branch that returns without
            ' it.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Matches xlBottom10ItemsResolver member for member. Only Id, Name and the integer in Execute
''' differ, so the notes on that class apply here unchanged.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBottom10PercentResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            ' Shares the excel.xlautofilteroperator prefix with every resolver in this group.
            Return "excel.xlautofilteroperator.xlbottom10percent"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        ' The local variable reuses the type's name. After As New the name is read as the type,
        ' and inside Add it is read as the variable. The line therefore builds this class's own
        ' nested action and adds that single instance.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Lower-cased, this gives the last segment of Id, xlbottom10percent. The digits 10
            ' carry through unchanged.
            Return "xlBottom10Percent"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' InitializeMetadata adds only this action, so no other action in this resolver
            ' carries the name noparam, even though every action in the file uses that same
            ' string.
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: a call with no parameters makes this True, and Execute then yields 6. Any
            ' parameter sends control on to Return False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 6 for xlBottom10Percent. It differs from xlBottom10Items' 4 by 2,
            ' with xlTop10Percent's 5 in between.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(6)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Classes in this region run in alphabetical order of their names, not in order of value. This one
''' returns 13, while the classes on either side return 6 and 8. The position of a class in the file
''' says nothing about its number.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterAutomaticFontColorResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-casing drops the capitals of xlFilterAutomaticFontColor, which gives
            ' xlfilterautomaticfontcolor after the prefix.
            Return "excel.xlautofilteroperator.xlfilterautomaticfontcolor"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFilterAutomaticFontColor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' As in every action in this region, the answer depends on the accessor alone. The
        ''' resolver, scope and context arguments do not change whether the call is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 13 for xlFilterAutomaticFontColor. It is one below xlFilterNoIcon's
            ' 14, the highest in this group.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(13)
            accessor.result = resultValue
            accessor.resolved = True
            ' The 13 stays on the accessor after this returns. It can be read from accessor.result
            ' as well as from this return value.
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 8. Apart from sharing the subject type, nothing in this class refers to its siblings.
''' Its value is fixed in its own Execute and is not derived from any other constant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterCellColorResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlautofilteroperator.xlfiltercellcolor"
        End Get
    End Property
    ''' <summary>
    ''' This constant exposes one Nullary action and nothing else. A call that fails the Has0Params
    ''' test has no other entry in this resolver's _actions to fall back on.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFilterCellColor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: a parameterless access passes here, and Execute stores 8. Given one or more
            ' arguments, CanHandle answers False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 8 for xlFilterCellColor. It is one below xlFilterFontColor's 9.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(8)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
<Export(GetType(IElementResolver))>
Public Class xlFilterDynamicResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlautofilteroperator.xlfilterdynamic"
        End Get
    End Property
    ''' <summary>
    ''' Builds its own nested action instead of sharing one across resolvers. Each constant's
    ''' subject type, result type and value therefore live together in one class.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFilterDynamic"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject type ExcelXlAutoFilterOperatorType.Id and result type IntegerType.Id are the
            ' same pair that SubjectTypeIds and ResultTypeIds of this resolver return.
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 11 for xlFilterDynamic. It sits between xlFilterIcon's 10 and
            ' xlFilterNoFill's 12.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(11)
            ' The assignment replaces whatever the accessor held before this call with the
            ' IntegerType Result for 11.
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 9. Together with xlFilterCellColor's 8 and xlFilterIcon's 10, it forms a run of three
''' consecutive values. In the file, xlFilterFontColor and xlFilterIcon are also adjacent.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterFontColorResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlautofilteroperator.xlfilterfontcolor"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' xlFilterFontColor and xlFilterAutomaticFontColor differ in name only by the
            ' Automatic part. Their values, 9 and 13, have no arithmetic link, so neither can be
            ' derived from the other.
            Return "xlFilterFontColor"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Trace: zero parameters gives True, and Execute then stores 9. Any argument leads to
            ' the False branch.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 9 for xlFilterFontColor.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(9)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 10, the top of the 8 to 10 run. The next value up, 11, belongs to xlFilterDynamic, which
''' sits earlier in the file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterIconResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlautofilteroperator.xlfiltericon"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFilterIcon"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' CanHandle and Execute are independent overrides that share no field of their own. The
        ''' only link between them is the accessor that the caller passes to both.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 10 for xlFilterIcon.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(10)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 12. The values 12, 13 and 14 belong to three classes spread through the file: this one,
''' xlFilterAutomaticFontColor and xlFilterNoIcon.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterNoFillResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlautofilteroperator.xlfilternofill"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFilterNoFill"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 12 for xlFilterNoFill.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(12)
            ' What gets stored is the Result built on the line above. Nothing converts or adjusts
            ' it between IntegerType.Result and accessor.result.
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 14, the top of this group's range. A new auto-filter constant with a larger value would
''' extend that range beyond 14.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterNoIconResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            ' xlFilterNoIcon lower-cased is xlfilternoicon, the final segment after the
            ' excel.xlautofilteroperator prefix.
            Return "excel.xlautofilteroperator.xlfilternoicon"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFilterNoIcon"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 14 for xlFilterNoIcon, the largest value returned in the auto-filter
            ' operator group.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(14)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 7, which fills the gap between xlBottom10Percent's 6 and xlFilterCellColor's 8.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterValuesResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlautofilteroperator.xlfiltervalues"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFilterValues"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 7 for xlFilterValues.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(7)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 2, the lowest value in the auto-filter group. The next class, xlTop10ItemsResolver,
''' returns 3. This pair and xlFilterFontColor with xlFilterIcon are the only neighbouring classes
''' in the group whose values are consecutive.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlOrResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            ' xlOr lower-cased is xlor, so this is the shortest Id in the region. It still follows
            ' the same prefix-plus-lower-case rule.
            Return "excel.xlautofilteroperator.xlor"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlOr"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 2, which xlAxisCrossesMaximumResolver also returns under the
            ' axis-crossing subject type. The value is unique only within the auto-filter
            ' operator group.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 3. Top10Items at 3 and Bottom10Items at 4 are consecutive in value, as are Top10Percent
''' at 5 and Bottom10Percent at 6. The four top and bottom constants together cover 3 through 6.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTop10ItemsResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            ' Lower-cased from xlTop10Items with the auto-filter prefix, matching the Name
            ' property below.
            Return "excel.xlautofilteroperator.xltop10items"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTop10Items"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 3 for xlTop10Items. It is one below xlBottom10Items' 4.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Returns 5. With it, every integer from 2 to 14 is returned by exactly one class in the
''' auto-filter group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTop10PercentResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlautofilteroperator.xltop10percent"
        End Get
    End Property
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Mixed-case form of the last Id segment, xltop10percent. Here the mixed-case name
            ' runs parallel to xlBottom10Percent, while the two values sit one apart.
            Return "xlTop10Percent"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 5 for xlTop10Percent. It is one below xlBottom10Percent's 6.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(5)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
#Region "XlAxisCrosses (XlAxisCrosses)"
''' <summary>
''' First of the axis-crossing resolvers. The shape matches the auto-filter ones, but
''' SubjectTypeIds and the action's constructor both use ExcelXlAxisCrossesType.Id.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAxisCrossesAutomaticResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            ' Shares the excel.xlaxiscrosses prefix with every resolver in this group.
            Return "excel.xlaxiscrosses.xlaxiscrossesautomatic"
        End Get
    End Property
    ''' <summary>
    ''' Reads the same as the auto-filter InitializeMetadata. Here, though, the name binds to this
    ''' class's own nested action, so the instance built carries the axis-crossing subject type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Lower-cased with the excel.xlaxiscrosses. prefix, this gives Id:
            ' excel.xlaxiscrosses.xlaxiscrossesautomatic. The enumeration word therefore appears
            ' twice in the id.
            Return "xlAxisCrossesAutomatic"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Groups the constant under the axis-crossing enumeration. It must equal the
            ' subject type passed in the nested action's constructor.
            Return ExcelXlAxisCrossesType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes ExcelXlAxisCrossesType.Id, not the auto-filter subject type. An action
            ' copied from the other group without changing this line would file the constant
            ' under the wrong enumeration.
            MyBase.New("noparam", attributes, ExcelXlAxisCrossesType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Same test as the auto-filter actions. The subject type plays no part in whether a call
        ''' is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns a negative value, -4105. IntegerType carries signed values, so this must
            ' not be clamped to a non-negative range or read as a failure marker.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(-4105)
            ' The stored Result holds -4105 as built. Nothing here adjusts its sign or range
            ' before it reaches the accessor.
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Same layout as xlAxisCrossesAutomaticResolver, but with its own Id, Name and value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAxisCrossesCustomResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Differs from the Automatic resolver's Id only in its last segment, xlaxiscrossescustom.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlaxiscrosses.xlaxiscrossescustom"
        End Get
    End Property
    ''' <summary>
    ''' One Nullary action, built from this class's nested type, which carries the axis-crossing
    ''' subject type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAxisCrossesCustom"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAxisCrossesType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAxisCrossesType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Trace: a parameterless access passes here, and Execute yields -4114. Any argument is
        ''' refused.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Also negative: -4114, apart from xlAxisCrossesAutomatic's -4105 by 9. With 2 for
            ' xlAxisCrossesMaximum, the axis-crossing values are neither contiguous nor
            ' ordered like the classes, so they cannot be computed from an index.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(-4114)
            ' Same store, flag and return sequence as the other constants. Only the -4114 differs.
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Same layout as xlAxisCrossesAutomaticResolver. Its value, 2, overlaps an auto-filter
''' operator.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAxisCrossesMaximumResolver
    Inherits AbstractExcelResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlaxiscrosses.xlaxiscrossesmaximum"
        End Get
    End Property
    ''' <summary>
    ''' As in the other resolvers, this adds a single action. That keeps this constant's 2 reachable
    ''' only through its own parameterless noparam action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Nullary)
        _actions.Add(action_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAxisCrossesMaximum"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAxisCrossesType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlAxisCrossesType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only parameterless calls, the same way xlOrResolver's action does. Sharing the
        ''' value 2 does not merge the two constants, because each resolver keeps its own action and
        ''' subject type.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, ByVal scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 2, the same integer that xlOrResolver returns. The two constants are
            ' told apart only by subject type: this one is filed under ExcelXlAxisCrossesType,
            ' that one under ExcelXlAutoFilterOperatorType. A constant therefore cannot be
            ' identified from its number alone.
            Dim resultValue As Result = cyrevan.script.common.IntegerType.Result(2)
            ' After this line the accessor holds 2, exactly as after xlOr. Code that reads only
            ' accessor.result cannot tell the two constants apart.
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
