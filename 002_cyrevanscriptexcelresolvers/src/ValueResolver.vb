' Supplies the script engine's "Value" accessor for Excel objects: an element resolver that reads,
' and for some subject types writes, the Value member of whatever Excel object the previous
' element in an access chain produced. InitializeMetadata registers one nested action per
' supported subject type. Each action's CanHandle claims the accessor when the previous result's
' TypeId equals its own subject type. Its Execute then takes prev.result.Obj, reads or assigns
' Value, stores a typed result on the accessor, marks it resolved and returns that result.
' SubjectTypeIds lists the same subject types as comma-separated text, and ResultTypeIds lists
' every result type the actions declare, so the action list and both strings have to change
' together.
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets a System.ComponentModel.Composition container discover this class as
''' an IElementResolver, so no explicit registration call is needed.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class ValueResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Fills the inherited _actions list with one instance of each nested action, all built with
  ''' ResolverActionAttributes.None, in the same order as SubjectTypeIds. Each action tests a
  ''' different type's Id in CanHandle, so the previous result's type alone decides which of them
  ''' applies.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    ' Add supported actions

    Dim action_application As New action_application_value(ResolverActionAttributes.None)
    _actions.Add(action_application)
    Dim action_borders As New action_borders_value(ResolverActionAttributes.None)
    _actions.Add(action_borders)
    Dim action_colorscalecriterion As New action_colorscalecriterion_value(ResolverActionAttributes.None)
    _actions.Add(action_colorscalecriterion)
    Dim action_conditionvalue As New action_conditionvalue_value(ResolverActionAttributes.None)
    _actions.Add(action_conditionvalue)
    Dim action_controlformat As New action_controlformat_value(ResolverActionAttributes.None)
    _actions.Add(action_controlformat)
    Dim action_cubefield As New action_cubefield_value(ResolverActionAttributes.None)
    _actions.Add(action_cubefield)
    Dim action_customproperty As New action_customproperty_value(ResolverActionAttributes.None)
    _actions.Add(action_customproperty)
    Dim action_error As New action_error_value(ResolverActionAttributes.None)
    _actions.Add(action_error)
    Dim action_iconcriterion As New action_iconcriterion_value(ResolverActionAttributes.None)
    _actions.Add(action_iconcriterion)
    Dim action_name As New action_name_value(ResolverActionAttributes.None)
    _actions.Add(action_name)
    Dim action_parameter As New action_parameter_value(ResolverActionAttributes.None)
    _actions.Add(action_parameter)
    Dim action_pivotfield As New action_pivotfield_value(ResolverActionAttributes.None)
    _actions.Add(action_pivotfield)
    Dim action_pivotformula As New action_pivotformula_value(ResolverActionAttributes.None)
    _actions.Add(action_pivotformula)
    Dim action_pivotitem As New action_pivotitem_value(ResolverActionAttributes.None)
    _actions.Add(action_pivotitem)
    Dim action_pivottable As New action_pivottable_value(ResolverActionAttributes.None)
    _actions.Add(action_pivottable)
    ' The range action is the only one given an extra parameter. It describes the
    ' RangeValueDataType argument that action_range_value.Execute passes as the index of Value
    ' when the accessor carries one parameter.
    Dim action_range As New action_range_value(ResolverActionAttributes.None)
    ' The parameter is typed as ObjectType.Id because Execute forwards whatever
    ' ScriptUtils.ParseAccessorParam yields, without converting it.
    Dim rngvaluedatatype_parameter As IElementResolverParameter = New ElementResolverParameter("RangeValueDataType", ObjectType.Id, False)
    action_range.Add(rngvaluedatatype_parameter)
    _actions.Add(action_range)
    Dim action_style As New action_style_value(ResolverActionAttributes.None)
    _actions.Add(action_style)
    Dim action_validation As New action_validation_value(ResolverActionAttributes.None)
    _actions.Add(action_validation)
    Dim action_xmlnamespaces As New action_xmlnamespaces_value(ResolverActionAttributes.None)
    _actions.Add(action_xmlnamespaces)
    Dim action_xpath As New action_xpath_value(ResolverActionAttributes.None)
    _actions.Add(action_xpath)
  End Sub

  ''' <summary>
  ''' Script-facing name of the resolver; TypeId, by contrast, returns the shared Id.
  ''' </summary>
  Public Overrides ReadOnly Property Name As String
    Get
      Return "Value"
    End Get
  End Property

  ''' <summary>
  ''' Twenty subject type ids, joined by commas with no spaces, in the same order as the actions
  ''' added in InitializeMetadata. A type listed here without a matching action, or an action whose
  ''' type is missing here, puts the two lists out of step.
  ''' </summary>
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelApplicationType.Id + "," +
             ExcelBordersType.Id + "," +
             ExcelColorScaleCriterionType.Id + "," +
             ExcelConditionValueType.Id + "," +
             ExcelControlFormatType.Id + "," +
             ExcelCubeFieldType.Id + "," +
             ExcelCustomPropertyType.Id + "," +
             ExcelErrorType.Id + "," +
             ExcelIconCriterionType.Id + "," +
             ExcelNameType.Id + "," +
             ExcelParameterType.Id + "," +
             ExcelPivotFieldType.Id + "," +
             ExcelPivotFormulaType.Id + "," +
             ExcelPivotItemType.Id + "," +
             ExcelPivotTableType.Id + "," +
             ExcelRangeType.Id + "," +
             ExcelStyleType.Id + "," +
             ExcelValidationType.Id + "," +
             ExcelXmlNamespacesType.Id + "," +
             ExcelXPathType.Id
    End Get
  End Property

  ''' <summary>
  ''' Every result type the actions pass to their base constructors. String is declared by
  ''' application, cubefield, name, the four pivot actions, style, xmlnamespaces and xpath. Object
  ''' is declared by borders, colorscalecriterion, conditionvalue, customproperty, iconcriterion,
  ''' parameter and range. Integer is declared only by controlformat, and Boolean by error and
  ''' validation.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return StringType.Id + "," +
             ObjectType.Id + "," +
             IntegerType.Id + "," +
             BooleanType.Id
    End Get
  End Property

  ''' <summary>
  ''' Shared so other code can refer to this resolver without an instance; TypeId returns this same
  ''' value, so the shared and instance identifiers cannot drift apart.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.value"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  ''' <summary>
  ''' One image key for the whole resolver, shared by all of its actions.
  ''' </summary>
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "value"
    End Get
  End Property

  ''' <summary>
  ''' Read-only action keyed "application": its constructor binds that key to ExcelApplicationType
  ''' as subject and StringType as result.
  ''' </summary>
  Public Class action_application_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
    End Sub

    ''' <summary>
    ''' Decides purely from the previous link in the chain. Only a prev.result whose TypeId equals
    ''' ExcelApplicationType.Id is claimed, and the resolver, scope and context arguments are not
    ''' consulted.
    ''' </summary>
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' There is no setting branch, so even an assignment routed here reads the current Value and
    ''' returns it wrapped as a String result. The result is stored on the accessor and also
    ''' returned, so both places hold the same object.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim application = accessor.prev.result.Obj
      Dim val = application.Value
      accessor.result = StringType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write action for a Borders subject, producing an Object result when reading.
  ''' </summary>
  Public Class action_borders_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("borders", attributes, ExcelBordersType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelBordersType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' For a set, the script value is read through AnyVal, converted with CStr and passed through
    ''' UndoubleQuotes, so the object receives text whatever type the script supplied. The
    ''' accessor's result then becomes the previous result, the Borders element itself, rather than
    ''' the value written. For a get, the current Value is wrapped as an Object result.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = ObjectType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Same read-write shape as the borders action, bound to ExcelColorScaleCriterionType.
  ''' </summary>
  Public Class action_colorscalecriterion_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("colorscalecriterion", attributes, ExcelColorScaleCriterionType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelColorScaleCriterionType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Assignment converts AnyVal to text before writing and leaves the criterion element as the
    ''' accessor's result; reading returns Value as an Object result.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = ObjectType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-only action with an Object result; Execute never looks at isSettingValue.
  ''' </summary>
  Public Class action_conditionvalue_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("conditionvalue", attributes, ExcelConditionValueType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelConditionValueType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Returns the condition value's Value as an Object result, and performs no write even when the
    ''' accessor is setting a value.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim val = obj.Value
      accessor.result = ObjectType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write action whose declared result is IntegerType, the only Integer-typed action in the
  ''' resolver.
  ''' </summary>
  Public Class action_controlformat_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' A set takes the script value through IntegerVal rather than AnyVal, while a get wraps Value
    ''' with IntegerType.Result.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' CStr turns the integer into its decimal text before UndoubleQuotes, so an IntegerVal of
        ' 3 is written as the string "3", not as a number.
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = IntegerType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-only action that yields a String result for a cube field.
  ''' </summary>
  Public Class action_cubefield_value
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
    ''' Reads Value and wraps it as a String result; isSettingValue is ignored, so an assignment
    ''' routed here only reads.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim val = obj.Value
      accessor.result = StringType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write custom property action with an Object result, using the same AnyVal-to-text
  ''' conversion as the borders action.
  ''' </summary>
  Public Class action_customproperty_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("customproperty", attributes, ExcelCustomPropertyType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelCustomPropertyType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' After a write the custom property element stays as the accessor's result, so the chain keeps
    ''' the property rather than the written text.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = ObjectType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-only action with a Boolean result.
  ''' </summary>
  Public Class action_error_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("error", attributes, ExcelErrorType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelErrorType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Value is handed to BooleanType.Result unchanged, so any conversion to Boolean is left to
    ''' that method.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim val = obj.Value
      accessor.result = BooleanType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write icon criterion action with an Object result.
  ''' </summary>
  Public Class action_iconcriterion_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("iconcriterion", attributes, ExcelIconCriterionType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelIconCriterionType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Writes the AnyVal text with its quotes handled by UndoubleQuotes and keeps the criterion as
    ''' the result, or reads Value back as an Object result.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = ObjectType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write String action that takes the script value through StrVal instead of converting
  ''' AnyVal with CStr.
  ''' </summary>
  Public Class action_name_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("name", attributes, ExcelNameType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelNameType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' For a set, StrVal goes straight to UndoubleQuotes and then to Value, and the name element is
    ''' kept as the result. For a get, Value is wrapped as a String result.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = StringType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-only action with an Object result for a parameter subject.
  ''' </summary>
  Public Class action_parameter_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("parameter", attributes, ExcelParameterType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelParameterType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Reads Value and wraps it with ObjectType.Result; no write path exists here.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim val = obj.Value
      accessor.result = ObjectType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write String action following the same StrVal pattern as the name action.
  ''' </summary>
  Public Class action_pivotfield_value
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
    ''' An assignment writes the unquoted StrVal and keeps the pivot field as the result; a read
    ''' returns Value as a String result.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = StringType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write String action bound to ExcelPivotFormulaType, using the same StrVal write path.
  ''' </summary>
  Public Class action_pivotformula_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivotformula", attributes, ExcelPivotFormulaType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPivotFormulaType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Identical logic to the pivot field action; only the subject type tested in CanHandle
    ''' differs.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = StringType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write String action bound to ExcelPivotItemType.
  ''' </summary>
  Public Class action_pivotitem_value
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
    ''' Same StrVal write and String read as the other pivot actions.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = StringType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-write String action bound to ExcelPivotTableType.
  ''' </summary>
  Public Class action_pivottable_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Writing keeps the pivot table element as the accessor's result, and reading wraps Value as a
    ''' String result.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
        Dim obj = accessor.prev.result.Obj
        obj.Value = value
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        Dim obj = accessor.prev.result.Obj
        Dim val = obj.Value
        accessor.result = StringType.Result(val)
        accessor.resolved = True
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' The only action whose Value can take an argument. It handles both plain Value and Value with
  ''' one argument, matching the RangeValueDataType parameter registered in InitializeMetadata.
  ''' </summary>
  Public Class action_range_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelRangeType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Branches first on direction, then on parameter count. With zero parameters, Value is read or
    ''' assigned directly; with one, the parsed param1 is used as the index of Value. If neither
    ''' Has0Params nor Has1Params is true, no branch runs: resolved is not set here and
    ''' accessor.result is returned as it already was.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      If accessor.isSettingValue Then
        ' The text is computed once, before the parameter-count check, so both write branches
        ' assign the same CStr and UndoubleQuotes result taken from AnyVal.
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        If accessor.Has0Params Then
          Dim obj = accessor.prev.result.Obj
          obj.Value = value
          accessor.result = accessor.prev.result
          accessor.resolved = True
        ElseIf accessor.Has1Params Then
          Dim obj = accessor.prev.result.Obj
          ' param1 goes through ParseAccessorParam the same way on reads and writes, so a set and
          ' a get with the same argument address the same indexed Value.
          Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
          ' As with the unindexed set, the range element is kept as the result after the indexed
          ' assignment.
          obj.Value(param1) = value
          accessor.result = accessor.prev.result
          accessor.resolved = True
        End If
      Else
        If accessor.Has0Params Then
          Dim obj = accessor.prev.result.Obj
          Dim val = obj.Value
          accessor.result = ObjectType.Result(val)
          accessor.resolved = True
        ElseIf accessor.Has1Params Then
          Dim obj = accessor.prev.result.Obj
          Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
          ' Reading with an argument returns whatever the indexed Value yields, wrapped as an
          ' Object result like the unindexed read.
          Dim val = obj.Value(param1)
          accessor.result = ObjectType.Result(val)
          accessor.resolved = True
        End If
      End If
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-only action that yields a String result for a style.
  ''' </summary>
  Public Class action_style_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("style", attributes, ExcelStyleType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelStyleType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Reads Value and wraps it as a String result; an assignment routed here is not written.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim val = obj.Value
      accessor.result = StringType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-only action with a Boolean result, the second one besides the error action.
  ''' </summary>
  Public Class action_validation_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("validation", attributes, ExcelValidationType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelValidationType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Value goes to BooleanType.Result as it is, with no conversion done in this method.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim val = obj.Value
      accessor.result = BooleanType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-only String action for an XML namespaces subject.
  ''' </summary>
  Public Class action_xmlnamespaces_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("xmlnamespaces", attributes, ExcelXmlNamespacesType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelXmlNamespacesType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Reads Value and returns it as a String result; isSettingValue is not checked.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim val = obj.Value
      accessor.result = StringType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

  ''' <summary>
  ''' Read-only String action for an XPath subject, last in both the action list and SubjectTypeIds.
  ''' </summary>
  Public Class action_xpath_value
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("xpath", attributes, ExcelXPathType.Id, StringType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      If accessor.prev.result.TypeId = ExcelXPathType.Id Then
        Return True
      End If
      Return False
    End Function

    ''' <summary>
    ''' Same read-only pattern: Value is wrapped as a String result, the accessor is marked resolved
    ''' and that result is returned.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim val = obj.Value
      accessor.result = StringType.Result(val)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
