' Maps seven Excel members onto the script engine's accessor chain, one resolver class per member,
' on subjects such as icon-set conditions, workbooks, ranges, shapes, validation, spelling options
' and the worksheet-function object. Each resolver registers its actions in InitializeMetadata. An
' action's CanHandle compares the type id of the previous step's result with the subject type it
' was built for, and Execute reads or writes the member on that result's object. Reads wrap the
' value in a typed result, while writes store the value and hand the subject back unchanged.
Imports cyrevan.script.common
''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an
''' IElementResolver, and every class below carries the same attribute.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class IconCriteriaResolver
    Inherits AbstractExcelCollectionResolver


    Protected Overrides Sub InitializeMetadata()
        ' icon
        Dim act = New action_iconsetcondition_iconcriteria(Nothing)
        _actions.Add(act)
    End Sub

    Public Class action_iconsetcondition_iconcriteria
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            ' The third base argument is the subject type id that CanHandle compares against, and
            ' the fourth is the type Execute gives its result.
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, ExcelIconCriteriaType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Dispatch is by exact equality of type ids on the previous result, so a subject
            ' wrapped under any other type id is rejected even if its object has an IconCriteria
            ' member.
            Return accessor.prev.result.TypeId = ExcelIconSetConditionType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim e1 = accessor.prev.result.Obj
            Dim cbo1 = e1.IconCriteria
            ' The result is retagged as icon criteria, so only resolvers whose subject type is
            ' ExcelIconCriteriaType can handle the next step in the chain.
            accessor.result = ExcelIconCriteriaType.Result(cbo1)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IconCriteria"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelIconSetConditionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelIconCriteriaType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iconcriteria"
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.iconcriteria"
        End Get
    End Property

End Class

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class IconSetResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' iconset
        Dim act = New action_iconsetcondition_iconset(Nothing)
        _actions.Add(act)

    End Sub
    Public Class action_iconsetcondition_iconset
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            ' The result type is the generic object type, so whatever IconSet returns is passed on
            ' without a specific Excel type id.
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, ObjectType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelIconSetConditionType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' One action serves both directions: isSettingValue selects the assignment branch, and
            ' otherwise the current value is read.
            If accessor.isSettingValue Then
                ' The incoming value is taken from AnyVal and passed through
                ' ScriptUtils.UndoubleQuotes before it is stored on the condition object.
                Dim val As String = (ScriptUtils.UndoubleQuotes(accessor.value.AnyVal))
                ' iconset.set(iconset)
                Dim e1 = accessor.prev.result.Obj
                e1.IconSet = val
                ' After an assignment the step's result is the previous result itself, not the
                ' value written, so any further steps in the chain still operate on the same
                ' icon-set condition.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' iconset.get() as variant
                Dim e1 = accessor.prev.result.Obj
                Dim cbo1 = e1.IconSet
                ' No type-specific conversion happens on read; the raw value is wrapped under the
                ' object type id declared in the constructor.
                accessor.result = ObjectType.Result(cbo1)
                accessor.resolved = True
            End If

            Return accessor.result


        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IconSet"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelIconSetConditionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iconset"
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.iconset"
        End Get
    End Property
End Class
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class IconSetsResolver
    Inherits AbstractExcelCollectionResolver


    Protected Overrides Sub InitializeMetadata()
        ' Workbook.iconsets() As IconSets

        Dim act = New action_workbook_iconsets(Nothing)
        _actions.Add(act)
    End Sub
    Public Class action_workbook_iconsets
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelIconSetsType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelWorkbookType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim e1 = accessor.prev.result.Obj
            Dim cbo1 = e1.IconSets
            ' The collection is tagged ExcelIconSetsType, so the next step is matched only by
            ' resolvers whose subject type is that id.
            accessor.result = ExcelIconSetsType.Result(cbo1)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IconSets"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelIconSetsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iconsets"
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.iconsets"
        End Get
    End Property
End Class
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class IDResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Four actions share the name ID, and each CanHandle tests its own subject type id, so for a
    ''' given previous result only the action whose subject matches accepts it. For example, a
    ''' previous result typed ExcelShapeType passes action_shape_id and yields an IntegerType
    ''' result, while ExcelRangeType reaches action_range_id and yields a string.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' iconset.id() as XLIconSet
        Dim act = New action_iconset_id(Nothing)
        _actions.Add(act)

        ' range.id() as string
        Dim act2 = New action_range_id(Nothing)
        _actions.Add(act2)

        ' shape.id() as integer

        Dim act3 = New action_shape_id(Nothing)
        _actions.Add(act3)

        ' shaperange.id() as integer
        Dim act4 = New action_shaperange_id(Nothing)
        _actions.Add(act4)
    End Sub
    Public Class action_iconset_id
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iconset", attributes, ExcelIconSetType.Id, ExcelXlIconSetType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelIconSetType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim e1 = accessor.prev.result.Obj
            Dim cbo1 = e1.ID
            ' The icon set's ID is wrapped as the XlIconSet type rather than as a number, so later
            ' steps see it under that type id.
            accessor.result = ExcelXlIconSetType.Result(cbo1)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    Public Class action_range_id
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, StringType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelRangeType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only the range variant supports assignment; the icon-set, shape and shape-range
            ' actions never check isSettingValue and always read.
            If accessor.isSettingValue Then
                ' Unlike the IconSet setter, the value is read from StrVal before the quotes are
                ' stripped.
                Dim val As String = (ScriptUtils.UndoubleQuotes(accessor.value.StrVal))
                ' range.set(v as String)
                Dim e1 = accessor.prev.result.Obj
                e1.ID = val
                ' As in IconSetResolver, the range itself stays the result after a write, so a
                ' chain can continue on the same range.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' range.get() as String
                Dim e1 = accessor.prev.result.Obj
                Dim cbo1 = e1.ID
                ' CStr converts whatever ID returns to a String before wrapping it, which matches
                ' the StringType result declared for this action.
                accessor.result = StringType.Result(CStr(cbo1))
                accessor.resolved = True
            End If
            Return accessor.result

        End Function
    End Class

    Public Class action_shape_id
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, IntegerType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelShapeType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim e1 = accessor.prev.result.Obj
            Dim cbo1 = e1.ID
            ' The shape's ID is wrapped directly as an IntegerType result, with no explicit
            ' conversion.
            accessor.result = IntegerType.Result(cbo1)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class
    Public Class action_shaperange_id
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, IntegerType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelShapeRangeType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim e1 = accessor.prev.result.Obj
            Dim cbo1 = e1.ID
            ' This mirrors action_shape_id; only the subject type id that CanHandle tests differs.
            accessor.result = IntegerType.Result(cbo1)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' A single resolver name covers all four subject types, and the actions decide which
            ' one applies.
            Return "ID"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This is a comma-joined list of the four subject type ids, one per registered action,
            ' in registration order.
            Return ExcelIconSetType.Id + "," + ExcelRangeType.Id + "," + ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Only three result ids are listed because the shape and shape-range actions both
            ' produce IntegerType.
            Return ExcelXlIconSetType.Id + "," + StringType.Id + "," + IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "id"
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.id"
        End Get
    End Property

End Class
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class IfErrorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' ExcelWorksheetFunctionType.IfError(Arg1 As Variant, Arg2 As Variant) As Variant
        Dim act = New action_worksheetfunction_iferror(Nothing)
        ' Both arguments are declared with the object type, so any script value may be passed;
        ' they line up with param1 and param2 in Execute.
        act.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        act.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        _actions.Add(act)
    End Sub

    Public Class action_worksheetfunction_iferror
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim e1 = accessor.prev.result.Obj
            Dim newa = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim news = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' Because out is untyped, the worksheet function's return value is kept as it is and
            ' wrapped under the object type id.
            Dim out
            out = e1.IfError(newa, news)

            accessor.result = ObjectType.Result(out)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IfError"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iferror"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared value, so changing it changes the key that both the instance and
    ''' the class report.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.iferror"
        End Get
    End Property

End Class
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class IgnoreBlankResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' validation.ignoreblank() as boolean
        Dim act = New action_validation_ignoreblank(Nothing)
        _actions.Add(act)
    End Sub
    Public Class action_validation_ignoreblank
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            ' The subject is a validation object, and reads produce a BooleanType result.
            MyBase.New("validation", attributes, ExcelValidationType.Id, BooleanType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelValidationType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The setter mirrors the other read/write actions: the value comes from BooleanVal
            ' through UndoubleQuotes and is assigned to IgnoreBlank on the validation object.
            If accessor.isSettingValue Then
                Dim val As String = (ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal))
                ' ignoreblank(v as string)
                Dim e1 = accessor.prev.result.Obj
                e1.IgnoreBlank = val
                ' Returning the previous result keeps the validation object as the subject for any
                ' steps that follow the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim e1 = accessor.prev.result.Obj
                Dim cbo1 = e1.IgnoreBlank
                ' Reads wrap the flag as a BooleanType result for the next step.
                accessor.result = BooleanType.Result(cbo1)
                accessor.resolved = True
            End If
            Return accessor.result


        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IgnoreBlank"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelValidationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ignoreblank"
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ignoreblank"
        End Get
    End Property
End Class
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class IgnoreCapsResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' spellingoptions.ignorecaps  as boolean
        Dim act = New action_spellingoptions_ignorecaps(Nothing)
        _actions.Add(act)
    End Sub
    Public Class action_spellingoptions_ignorecaps
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            ' The subject is a spelling-options object, and the action is otherwise built the same
            ' way as the IgnoreBlank one above, with a Boolean result.
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, BooleanType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged ExcelSpellingOptionsType is accepted, so IgnoreCaps on
            ' any other subject falls to other resolvers.
            Return accessor.prev.result.TypeId = ExcelSpellingOptionsType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Setting writes IgnoreCaps on the spelling-options object and returns that object's
            ' own result, so further steps apply to the same options.
            If accessor.isSettingValue Then
                Dim val As String = (ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal))
                ' ignorecaps(v as string)
                Dim e1 = accessor.prev.result.Obj
                e1.IgnoreCaps = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim e1 = accessor.prev.result.Obj
                Dim cbo1 = e1.IgnoreCaps
                ' The value read back is wrapped as BooleanType, matching the result type this
                ' resolver declares.
                accessor.result = BooleanType.Result(cbo1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "IgnoreCaps"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ignorecaps"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id, so the instance and the class report the same key.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ignorecaps"
        End Get
    End Property

End Class
