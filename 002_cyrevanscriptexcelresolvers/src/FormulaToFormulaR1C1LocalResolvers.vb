' Exposes the Formula, FormulaR1C1 and FormulaR1C1Local properties of Excel objects to the script
' engine through three resolvers. Each resolver is exported for composition as an
' IElementResolver. Each resolver owns nested actions, one per subject type, and registers one
' instance of each in InitializeMetadata. An action takes part when its CanHandle finds its own
' type id on accessor.prev.result. Its Execute then either writes the unquoted script value into
' the object's property, or reads the property and wraps it as a script result. Execute marks the
' accessor resolved and returns accessor.result, which is the subject object after a write and the
' property value after a read.
Imports cyrevan.script.common

''' <summary>
''' The export attribute lets a composition container pick this class up as one IElementResolver
''' among others. Its nine nested actions line up one-to-one with the nine type ids returned by
''' SubjectTypeIds.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class FormulaResolver
    Inherits AbstractExcelResolver

#Region "resolver actions"

    ''' <summary>
    ''' Calculated-member action. Execute has no branch on accessor.isSettingValue, so the same read
    ''' path runs whether or not the script is assigning a value.
    ''' </summary>
    Class action_calculatedmember_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The subject type id given to the base is the same one CanHandle tests. StringType.Id
            ' matches the wrapper that Execute puts on the value it reads.
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result decides the match; resolver, scope
            ' and context are not consulted.
            If accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Obj is the object produced by the previous step, here the calculated member matched
            ' in CanHandle.
            Dim iCalculatedMember = accessor.prev.result.Obj
            Dim result = iCalculatedMember.Formula
            ' Wrapping as StringType keeps the returned value in line with the result type id
            ' declared in the constructor.
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Color scale action. Unlike the calculated-member action it supports assignment as well as
    ''' reading.
    ''' </summary>
    Class action_colorscale_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue separates an assignment from a plain read. Both branches set
            ' resolved, so the access counts as handled either way.
            If accessor.isSettingValue Then
                ' The script value is taken as text through StrVal and passed through
                ' ScriptUtils.UndoubleQuotes before it is assigned to the object.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim iColorScale = accessor.prev.result.Obj
                iColorScale.Formula = value
                ' After a write the result is the color scale itself, not the new formula, so the
                ' expression keeps the subject object as its value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim iColorScale = accessor.prev.result.Obj
                Dim result = iColorScale.Formula
                ' On a read the property value becomes a new string result, replacing the subject
                ' object on the accessor.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Databar action with the same read/write shape as the color scale action, keyed to
    ''' ExcelDatabarType.Id.
    ''' </summary>
    Class action_databar_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim iDatabar = accessor.prev.result.Obj
                iDatabar.Formula = value
                ' Returning the previous result leaves the databar as the value of the access
                ' after its formula has been set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim iDatabar = accessor.prev.result.Obj
                Dim result = iDatabar.Formula
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Icon set condition action, following the same read/write pattern with a text value and a
    ''' string result.
    ''' </summary>
    Class action_iconsetcondition_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim iIconSetCondition = accessor.prev.result.Obj
                ' The unquoted text is assigned to the condition object taken from the previous
                ' step.
                iIconSetCondition.Formula = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim iIconSetCondition = accessor.prev.result.Obj
                Dim result = iIconSetCondition.Formula
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot field action; it reads or writes Formula on the field object and yields a string on
    ''' reads.
    ''' </summary>
    Class action_pivotfield_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim iPivotField = accessor.prev.result.Obj
                iPivotField.Formula = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim iPivotField = accessor.prev.result.Obj
                Dim result = iPivotField.Formula
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot formula action, keyed to ExcelPivotFormulaType.Id; it follows the same pattern as the
    ''' pivot field action.
    ''' </summary>
    Class action_pivotformula_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotformula", attributes, ExcelPivotFormulaType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFormulaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim iPivotFormula = accessor.prev.result.Obj
                iPivotFormula.Formula = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim iPivotFormula = accessor.prev.result.Obj
                Dim result = iPivotFormula.Formula
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Pivot item action, keyed to ExcelPivotItemType.Id; it follows the same string-typed
    ''' read/write pattern.
    ''' </summary>
    Class action_pivotitem_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim iPivotItem = accessor.prev.result.Obj
                iPivotItem.Formula = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim iPivotItem = accessor.prev.result.Obj
                Dim result = iPivotItem.Formula
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Range action, which differs from the string-typed actions in two places. The value to assign
    ''' comes from AnyVal rather than StrVal. The value read is wrapped as ObjectType instead of
    ''' StringType, so whatever Formula returns is passed on without a string conversion.
    ''' </summary>
    Class action_range_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' ObjectType.Id here is why ResultTypeIds lists ObjectType next to StringType.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Example: a write to a range reaches here only after CanHandle matched
                ' ExcelRangeType.Id. AnyVal is passed through UndoubleQuotes and assigned to
                ' range.Formula. accessor.result is then set back to the range result, so the
                ' access yields the range, not the formula.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim range = accessor.prev.result.Obj
                range.Formula = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim range = accessor.prev.result.Obj
                Dim result = range.Formula
                ' ObjectType.Result wraps the raw property value, matching the ObjectType.Id
                ' passed to the base constructor.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Series action; it reads or writes the series' Formula as text with a string result.
    ''' </summary>
    Class action_series_formula
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Series values come from StrVal, unlike ranges, which read AnyVal.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim Series = accessor.prev.result.Obj
                Series.Formula = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim Series = accessor.prev.result.Obj
                Dim result = Series.Formula
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

    ''' <summary>
    ''' The resolver's name is the same as the property its actions read and write.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Formula"
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated list of the nine subject type ids, kept in step with the nine actions
    ''' registered in InitializeMetadata.
    ''' </summary>
    Public Overrides Readonly Property SubjectTypeIds As String
        Get
            Return ExcelCalculatedMemberType.Id & "," & ExcelColorScaleType.Id & "," & ExcelDatabarType.Id & "," & ExcelIconSetConditionType.Id & "," & ExcelPivotFieldType.Id & "," & ExcelPivotFormulaType.Id & "," & ExcelPivotItemType.Id & "," & ExcelRangeType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Only two result types occur. The range action yields ObjectType and every other action
    ''' yields StringType.
    ''' </summary>
    Public Overrides Readonly Property ResultTypeIds As String
        Get
            Return StringType.Id & "," & ObjectType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.formula"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single key string for the resolver's image, lowercase like the suffix of Id.
    ''' </summary>
    Public Overrides Readonly Property ImageKeys As String
        Get
            Return "formula"
        End Get
    End Property

    ''' <summary>
    ''' Builds the action list. Base metadata is initialized first, then one instance of each nested
    ''' action is appended to the inherited _actions list. Every instance is created with Nothing as
    ''' its attributes, and each action answers only for the subject type id it tests in CanHandle.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        MyBase.InitializeMetadata()
        Dim action_calculatedmember_formula = New action_calculatedmember_formula(Nothing)
        _actions.Add(action_calculatedmember_formula)
        Dim action_colorscale_formula = New action_colorscale_formula(Nothing)
        _actions.Add(action_colorscale_formula)
        Dim action_databar_formula = New action_databar_formula(Nothing)
        _actions.Add(action_databar_formula)
        Dim action_iconsetcondition_formula = New action_iconsetcondition_formula(Nothing)
        _actions.Add(action_iconsetcondition_formula)
        Dim action_pivotfield_formula = New action_pivotfield_formula(Nothing)
        _actions.Add(action_pivotfield_formula)
        Dim action_pivotformula_formula = New action_pivotformula_formula(Nothing)
        _actions.Add(action_pivotformula_formula)
        Dim action_pivotitem_formula = New action_pivotitem_formula(Nothing)
        _actions.Add(action_pivotitem_formula)
        Dim action_range_formula = New action_range_formula(Nothing)
        _actions.Add(action_range_formula)
        Dim action_series_formula = New action_series_formula(Nothing)
        _actions.Add(action_series_formula)
    End Sub

End Class

''' <summary>
''' Exported the same way as FormulaResolver, but it covers only ranges and series and reads or
''' writes FormulaR1C1.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class FormulaR1C1Resolver
    Inherits AbstractExcelResolver

#Region "resolver actions"

    ''' <summary>
    ''' Mirrors the range action of FormulaResolver but uses FormulaR1C1: AnyVal goes in and an
    ''' ObjectType result comes out.
    ''' </summary>
    Class action_range_formular1c1
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As with Formula, the value to assign is taken from AnyVal and passed through
                ' UndoubleQuotes before it is set on the range.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim range = accessor.prev.result.Obj
                range.FormulaR1C1 = value
                ' After the assignment the access yields the range itself, so the subject stays on
                ' the accessor.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim range = accessor.prev.result.Obj
                Dim result = range.FormulaR1C1
                ' The FormulaR1C1 value is wrapped without conversion, consistent with
                ' ObjectType.Id in the constructor.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Series counterpart of the R1C1 range action; it uses StrVal when setting and a StringType
    ''' result when reading.
    ''' </summary>
    Class action_series_formular1c1
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim Series = accessor.prev.result.Obj
                ' The unquoted text is written to FormulaR1C1 on the series from the previous
                ' step.
                Series.FormulaR1C1 = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim Series = accessor.prev.result.Obj
                Dim result = Series.FormulaR1C1
                ' A read replaces the series on the accessor with a string result holding its
                ' FormulaR1C1.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

    ''' <summary>
    ''' The resolver's name is the same as the property its two actions access.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "FormulaR1C1"
        End Get
    End Property

    ''' <summary>
    ''' Two subject ids, one for each action registered in InitializeMetadata.
    ''' </summary>
    Public Overrides Readonly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides Readonly Property ResultTypeIds As String
        Get
            ' ObjectType comes from the range action and StringType from the series action. This
            ' list names ObjectType first, the reverse of FormulaResolver's order.
            Return ObjectType.Id & "," & StringType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared id, returned again by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.formular1c1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides Readonly Property ImageKeys As String
        Get
            Return "formular1c1"
        End Get
    End Property

    ''' <summary>
    ''' Initializes base metadata, then appends the range and series actions, each created with
    ''' Nothing as its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        MyBase.InitializeMetadata()
        Dim action_range_formular1c1 = New action_range_formular1c1(Nothing)
        _actions.Add(action_range_formular1c1)
        Dim action_series_formular1c1 = New action_series_formular1c1(Nothing)
        _actions.Add(action_series_formular1c1)
    End Sub

End Class


''' <summary>
''' Third exported resolver, shaped like FormulaR1C1Resolver but targeting FormulaR1C1Local on
''' ranges and series.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class FormulaR1C1LocalResolver
    Inherits AbstractExcelResolver

#Region "resolver actions"

    ''' <summary>
    ''' Range action for FormulaR1C1Local: AnyVal goes in when setting, and an ObjectType result
    ''' comes out when reading.
    ''' </summary>
    Class action_range_formular1c1local
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken from AnyVal and unquoted, the same as for the other two range
                ' actions.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim range = accessor.prev.result.Obj
                range.FormulaR1C1Local = value
                ' The range remains the result after a write, so later steps see the same subject
                ' object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim range = accessor.prev.result.Obj
                Dim result = range.FormulaR1C1Local
                ' The local R1C1 value is kept as an object, matching the ObjectType.Id declared
                ' in the constructor.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Series action for FormulaR1C1Local, string-typed in both directions like the other series
    ''' actions.
    ''' </summary>
    Class action_series_formular1c1local
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The text is taken through StrVal and unquoted before it is assigned to the
                ' series.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim Series = accessor.prev.result.Obj
                Series.FormulaR1C1Local = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim Series = accessor.prev.result.Obj
                Dim result = Series.FormulaR1C1Local
                ' A read yields a string result holding the series' FormulaR1C1Local.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

#End Region

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FormulaR1C1Local"
        End Get
    End Property

    ''' <summary>
    ''' Ranges and series only, matching the two nested actions.
    ''' </summary>
    Public Overrides Readonly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id & "," & ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides Readonly Property ResultTypeIds As String
        Get
            ' ObjectType comes from the range action and StringType from the series action.
            Return ObjectType.Id & "," & StringType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared id, also returned by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.formular1c1local"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides Readonly Property ImageKeys As String
        Get
            Return "formular1c1local"
        End Get
    End Property

    ''' <summary>
    ''' Base metadata is initialized first, then the range and series actions are appended to the
    ''' inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        MyBase.InitializeMetadata()
        Dim action_range_formular1c1local = New action_range_formular1c1local(Nothing)
        _actions.Add(action_range_formular1c1local)
        Dim action_series_formular1c1local = New action_series_formular1c1local(Nothing)
        _actions.Add(action_series_formular1c1local)
    End Sub

End Class
