' Exposes Excel object-model members to a script engine as resolvers that MEF discovers through
' the IElementResolver export. Each resolver names one member and the subject and result types it
' joins. In InitializeMetadata it registers nested actions in the base-class _actions list. At run
' time an action's CanHandle checks the type id of the previous step's result
' (accessor.prev.result). Its Execute then reads, calls or assigns the member on that result's
' Obj, stores the wrapped value in accessor.result and sets accessor.resolved, so the next step in
' the chain can continue from it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export under IElementResolver is what lets a composition container find this resolver;
''' without the attribute the class is never loaded as a resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class SqrtPiResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' An explicit public parameterless constructor gives MEF a constructor it can call when
    ''' creating the exported part, since no ImportingConstructor is declared.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Builds the one action and declares its single parameter. The declared parameter count has to
    ''' match the accessor.param fields that Execute reads, here only param1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_worksheetfunction_sqrtpi As New action_worksheetfunction_sqrtpi(ResolverActionAttributes.None)
        'returns double
        'ReadOnly SqrtPi(ByVal number As Double) As Double
        Dim ap1 As New ElementResolverParameter("Arg1", ObjectType.Id, False) ' number, Nb
        ' The parameter has to be attached to the action before the action is added, so the
        ' action's metadata is complete when it is registered.
        a_worksheetfunction_sqrtpi.Add(ap1)
        ' Registering in _actions is what makes the action visible to the base resolver; an action
        ' created but not added is never offered.
        Me._actions.Add(a_worksheetfunction_sqrtpi)
    End Sub

    ''' <summary>
    ''' Name holds the member spelling that scripts use, while Id holds the lowercase, prefixed key
    ''' used for type lookups.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "SqrtPi"
        End Get
    End Property

    ''' <summary>
    ''' A single subject type id; the resolver applies only after an expression that produced a
    ''' worksheet-function object.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declared result type id; Execute wraps its value with the matching DoubleType.Result, so the
    ''' two stay consistent.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so that other code can refer to the key without an instance; TypeId below returns
    ''' this same value, so the static and instance identities cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sqrtpi"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so that comparing an instance's TypeId with SqrtPiResolver.Id gives
    ''' the same answer.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The key follows the lowercase member name, as every resolver in this file does.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sqrtpi"
        End Get
    End Property

    ''' <summary>
    ''' The action that carries out SqrtPi on a worksheet-function subject. The first constructor
    ''' argument repeats the subject-kind label seen in the class name, followed by the subject and
    ''' result type ids.
    ''' </summary>
    Public Class action_worksheetfunction_sqrtpi
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when the previous chain element resolved to a worksheet-function object;
        ''' any other subject type returns False, so Execute is not reached for it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The live object wrapped by the previous result is the target of the call; the result
            ' wrapper itself is not passed on.
            Dim o = accessor.prev.result.Obj
            ' The raw first accessor parameter goes through ScriptUtils.ParseAccessorParam, and
            ' whatever that returns is handed unchanged to the call.
            Dim arg0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The call happens on the subject object, and the value it returns becomes the step's
            ' result.
            Dim r = o.SqrtPi(arg0)

            ' Wrapping with DoubleType.Result tags the value with the double type id, which later
            ' CanHandle checks compare against.
            accessor.result = DoubleType.Result(r)
            ' Marks the step done so that the chain does not treat this element as unresolved.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Exported read-only resolver for the Stage member of an OLE DB error subject, yielding an
''' integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StageResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Registers one action with no parameters, so Execute reads no accessor.param fields.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_stage As New action_oledberror_stage(ResolverActionAttributes.None)
        Me._actions.Add(a_stage)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Stage"
        End Get
    End Property

    ''' <summary>
    ''' Limits the resolver to subjects whose result type id is the OLE DB error type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOLEDBErrorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Lookup key shared with TypeId; it must stay unique among the exported resolvers for lookups
    ''' by id to be unambiguous.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.stage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "stage"
        End Get
    End Property

    ''' <summary>
    ''' The action bound to the OLE DB error subject, with an integer result type.
    ''' </summary>
    Public Class action_oledberror_stage
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledberror", attributes, ExcelOLEDBErrorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Type-id equality is the only test; the member itself is not probed before Execute
            ' runs.
            If (accessor.prev.result.TypeId = ExcelOLEDBErrorType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Only reads: isSettingValue is never checked here, so every call takes the read path and
        ''' returns the wrapped Stage value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim r = o.Stage

            ' IntegerType.Result tags the value so that the declared ResultTypeIds and the actual
            ' result agree.
            accessor.result = IntegerType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Exported resolver for StandardFont on the application subject, supporting both reading and
''' assignment of a string.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StandardFontResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' One action with no declared parameters, since the member is a property and not a method.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_application_standardfont As New action_application_standardfont(ResolverActionAttributes.None)
        Me._actions.Add(a_application_standardfont)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StandardFont"
        End Get
    End Property

    ''' <summary>
    ''' Tied to the application type id; other subjects are rejected by CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.standardfont"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "standardfont"
        End Get
    End Property

    ''' <summary>
    ''' Read/write action: Execute branches on accessor.isSettingValue to decide between assigning
    ''' and reading.
    ''' </summary>
    Public Class action_application_standardfont
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' On assignment, the string form of accessor.value passes through
        ''' ScriptUtils.UndoubleQuotes before it is written. On a read, the property value is
        ''' wrapped as a string result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim ar0 = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o = accessor.prev.result.Obj
                o.StandardFont = ar0

                ' After an assignment the result is the previous result, meaning the application
                ' subject, and not the new font. A chain that continues after a set therefore
                ' still operates on the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.StandardFont

                ' The read path wraps the returned font value with the string type id.
                accessor.result = StringType.Result(r)
                accessor.resolved = True
            End If
            ' Both branches set accessor.result before this line, so it never returns an unset
            ' value from Execute.
            Return accessor.result
        End Function

    End Class
End Class

''' <summary>
''' Exported read/write resolver for StandardFontSize on the application, typed as double.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StandardFontSizeResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' One action, no parameters; reading and assignment share the same action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_application_standardfontsize As New action_application_standardfontsize(ResolverActionAttributes.None)
        Me._actions.Add(a_application_standardfontsize)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StandardFontSize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.standardfontsize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "standardfontsize"
        End Get
    End Property

    ''' <summary>
    ''' Differs from the font action only in the value conversion: assignment takes
    ''' accessor.value.DoubleVal directly, with no quote handling.
    ''' </summary>
    Public Class action_application_standardfontsize
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' For example, assigning 11 writes DoubleVal 11 to StandardFontSize and leaves
        ''' accessor.result as the application result. A read returns the current size wrapped as a
        ''' double.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim ar0 = accessor.value.DoubleVal
                Dim o = accessor.prev.result.Obj
                o.StandardFontSize = ar0

                ' Passing the subject result through keeps the chain positioned on the application
                ' after a set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.StandardFontSize

                ' The read result carries DoubleType's id, matching ResultTypeIds.
                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class


''' <summary>
''' One resolver covers StandardFormula on three subject kinds: pivot field, pivot formula and pivot
''' item. It registers one action per kind, and all three share identical read/write logic.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StandardFormulaResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The three actions are added in sequence; each CanHandle accepts exactly one distinct subject
    ''' type, so at most one of them matches a given previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_pivotfield_standardformula As New action_pivotfield_standardformula(ResolverActionAttributes.None)
        Me._actions.Add(a_pivotfield_standardformula)
        Dim a_pivotformula_standardformula As New action_pivotformula_standardformula(ResolverActionAttributes.None)
        Me._actions.Add(a_pivotformula_standardformula)
        Dim a_pivotitem_standardformula As New action_pivotitem_standardformula(ResolverActionAttributes.None)
        Me._actions.Add(a_pivotitem_standardformula)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StandardFormula"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Joins the three subject ids with commas and no spaces, in the same order the actions
            ' are registered. A new subject kind would need both an id here and a matching action.
            Return ExcelPivotFieldType.Id & "," & ExcelPivotFormulaType.Id & "," & ExcelPivotItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.standardformula"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "standardformula"
        End Get
    End Property

    ''' <summary>
    ''' The pivot-field variant. Its label, subject id and CanHandle test all refer to the pivot
    ''' field type.
    ''' </summary>
    Public Class action_pivotfield_standardformula
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' On assignment, the quote-processed string is written to StandardFormula and the pivot
        ''' field result is passed on. On a read, the formula is returned as a string result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim ar0 = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o = accessor.prev.result.Obj
                o.StandardFormula = ar0

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.StandardFormula

                accessor.result = StringType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


    ''' <summary>
    ''' Same logic as the pivot-field action, keyed to the pivot formula type id.
    ''' </summary>
    Public Class action_pivotformula_standardformula
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotformula", attributes, ExcelPivotFormulaType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' For example, a previous result tagged with ExcelPivotFormulaType.Id makes this
            ' return True, while the field and item actions return False for it.
            If (accessor.prev.result.TypeId = ExcelPivotFormulaType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The set branch returns the pivot formula subject and the get branch returns the wrapped
        ''' string; both mark the step resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim ar0 = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o = accessor.prev.result.Obj
                o.StandardFormula = ar0

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.StandardFormula

                accessor.result = StringType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Same logic again, keyed to the pivot item type id, so a pivot item subject is routed here.
    ''' </summary>
    Public Class action_pivotitem_standardformula
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotItemType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' An assignment writes the quote-processed string and keeps the pivot item as the result;
        ''' a read wraps StandardFormula as a string.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim ar0 = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o = accessor.prev.result.Obj
                o.StandardFormula = ar0

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.StandardFormula

                accessor.result = StringType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Exported read-only resolver for StandardHeight on a worksheet, giving a double.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StandardHeightResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' One action with no parameters, because StandardHeight is read as a property.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_worksheet_standardheight As New action_worksheet_standardheight(ResolverActionAttributes.None)
        Me._actions.Add(a_worksheet_standardheight)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StandardHeight"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.standardheight"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "standardheight"
        End Get
    End Property

    ''' <summary>
    ''' Only a read path is present, unlike the StandardWidth action for the same worksheet subject.
    ''' </summary>
    Public Class action_worksheet_standardheight
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue is not consulted, so a script assignment still ends in a read that
        ''' returns the height.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim r = o.StandardHeight

            accessor.result = DoubleType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Exported resolver for the three-argument Standardize worksheet function, returning a double.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StandardizeResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Declares three double-typed parameters in call order. Execute reads param1, param2 and
    ''' param3 in that same order, so the declarations and the reads must change together.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_worksheetfunction_standardize As New action_worksheetfunction_standardize(ResolverActionAttributes.None)
        'returns double
        'ReadOnly Standardize(ByVal x As Double, ByVal mean As Double, ByVal standard_dev As Double) As Double
        Dim ap1 As New ElementResolverParameter("Arg1", DoubleType.Id, False) ' x, Db
        a_worksheetfunction_standardize.Add(ap1)
        ' The second declared parameter corresponds to accessor.param2, which becomes the second
        ' call argument.
        Dim ap2 As New ElementResolverParameter("Arg2", DoubleType.Id, False) ' mean, Db
        a_worksheetfunction_standardize.Add(ap2)
        ' The third declared parameter corresponds to accessor.param3 and is passed last.
        Dim ap3 As New ElementResolverParameter("Arg3", DoubleType.Id, False) ' standard_dev, Db
        a_worksheetfunction_standardize.Add(ap3)
        Me._actions.Add(a_worksheetfunction_standardize)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Standardize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.standardize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "standardize"
        End Get
    End Property

    ''' <summary>
    ''' Action that evaluates Standardize on the worksheet-function subject.
    ''' </summary>
    Public Class action_worksheetfunction_standardize
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Each accessor parameter is parsed separately and passed positionally. For inputs 4, 2
        ''' and 1, the worksheet function computes (4 - 2) / 1 = 2, and that value is wrapped as a
        ''' double.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim arg0 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' Argument order matters: swapping arg1 and arg2 would swap the mean and the first
            ' value in the call.
            Dim r = o.Standardize(arg0, arg1, arg2)

            accessor.result = DoubleType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class


''' <summary>
''' Exported read/write resolver for StandardWidth on a worksheet, typed as double.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StandardWidthResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' One action, no parameters; a single action serves both reading and assignment.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_worksheet_standardwidth As New action_worksheet_standardwidth(ResolverActionAttributes.None)
        Me._actions.Add(a_worksheet_standardwidth)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StandardWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.standardwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "standardwidth"
        End Get
    End Property

    ''' <summary>
    ''' Read/write action using DoubleVal for assignment, like the font-size action.
    ''' </summary>
    Public Class action_worksheet_standardwidth
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' For example, assigning 10 writes 10 to StandardWidth and keeps the worksheet result,
        ''' while a read wraps the current width as a double.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then
                Dim ar0 = accessor.value.DoubleVal
                Dim o = accessor.prev.result.Obj
                o.StandardWidth = ar0

                ' Returning the worksheet result after a set lets the chain keep working on the
                ' same sheet.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.StandardWidth

                accessor.result = DoubleType.Result(r)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class


End Class


''' <summary>
''' Exported read-only resolver for Start on a phonetics subject, giving an integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class StartResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    ''' <summary>
    ''' One action with no parameters, since Start is read as a property.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_phonetics_start As New action_phonetics_start(ResolverActionAttributes.None)
        Me._actions.Add(a_phonetics_start)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Start"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPhoneticsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.start"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "start"
        End Get
    End Property

    ''' <summary>
    ''' Action bound to the phonetics type id, with an integer result.
    ''' </summary>
    Public Class action_phonetics_start
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPhoneticsType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reads Start from the phonetics object and wraps it as an integer. No assignment branch
        ''' exists, so every call reads.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim r = o.Start

            accessor.result = IntegerType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
