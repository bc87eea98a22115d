' Seven resolvers map script member names onto Excel object members: error-bar end style, a
' range's entire column or row, a workbook's envelope visibility, and the worksheet functions
' EoMonth, ErfC and Erf. MEF exports each one as an IElementResolver. Each registers exactly one
' nested action in InitializeMetadata and reports its script name, subject and result type ids,
' its own id and an image key. When a step is evaluated, the accessor carries the previous step's
' result. CanHandle accepts the step only when that result's type id matches the subject type.
' Execute then reads or writes the member on the wrapped object and stores a wrapped result on the
' accessor with resolved set; the two setters return the subject itself, so a chain keeps acting
' on the same object after an assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute lets a MEF catalog discover this class as an IElementResolver, and the
''' public parameterless constructor below is what lets the container create it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EndStyleResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fills the inherited _actions list with a single property-style action that registers no
    ''' parameters, so EndStyle is used without arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actions = New action_errorbars_endstyle(ResolverActionAttributes.Property)

        _actions.Add(actions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelErrorBarsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlEndStyleCapType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.endstyle"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the shared Id, so code holding an instance and code naming the type use the
    ''' same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EndStyleResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endstyle"
        End Get
    End Property

    ''' <summary>
    ''' Does the work for EndStyle. The base constructor receives the subject label, the attributes
    ''' and the subject and result type ids, which match the resolver's own SubjectTypeIds and
    ''' ResultTypeIds.
    ''' </summary>
    Public Class action_errorbars_endstyle
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errorbars", attributes, ExcelErrorBarsType.Id, ExcelXlEndStyleCapType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the prior result is tagged as error bars; a subject of any
        ''' other type is rejected here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorBarsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue separates an assignment to EndStyle from a read; both branches mark
            ' the accessor resolved.
            If accessor.isSettingValue Then
                ' The incoming script value is taken in its untyped AnyVal form and passed through
                ' ScriptUtils.UndoubleQuotes before it is written to the member.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim errorbars = accessor.prev.result.Obj
                errorbars.EndStyle = value
                ' After a write, the result stays the error-bars object rather than the new value,
                ' so a following member in the chain still applies to the error bars.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim errorbars = accessor.prev.result.Obj
                Dim rangevalue = errorbars.EndStyle
                ' A read wraps the raw EndStyle value in the end-style-cap result type, which is
                ' the type ResultTypeIds advertises.
                accessor.result = ExcelXlEndStyleCapType.Result(rangevalue)
                accessor.resolved = True
            End If

            ' Both branches set accessor.result, so the returned object is always the one just
            ' stored.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Exported like the other resolvers but derived from AbstractExcelCollectionResolver. Subject and
''' result are both ranges, so EntireColumn can be followed by further range members.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EntireColumnResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actions = New action_range_entirecolumn(ResolverActionAttributes.Property)

        _actions.Add(actions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EntireColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.entirecolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EntireColumnResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "entirecolumn"
        End Get
    End Property

    Public Class action_range_entirecolumn
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        ''' <summary>
        ''' Only a range-tagged prior result is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' accessor.value and isSettingValue are never consulted, so this action always performs a
        ''' read.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim range = accessor.prev.result.Obj
            Dim rangevalue = range.EntireColumn
            ' The expanded range is re-wrapped as a range result and becomes the subject of the
            ' next step; for example, a subject covering B2:C3 yields columns B:C.
            accessor.result = ExcelRangeType.Result(rangevalue)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Mirrors EntireColumnResolver but reads EntireRow; with a B2:C3 subject, the result covers rows
''' 2:3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EntireRowResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actions = New action_range_entirerow(ResolverActionAttributes.Property)

        _actions.Add(actions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EntireRow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.entirerow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EntireRowResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "entirerow"
        End Get
    End Property

    Public Class action_range_entirerow
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' As with EntireColumn, there is no setter branch; the row range is read and wrapped as a
        ''' range result every time.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim range = accessor.prev.result.Obj
            Dim rangevalue = range.EntireRow
            accessor.result = ExcelRangeType.Result(rangevalue)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves EnvelopeVisible on a workbook subject and reports a Boolean result type.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnvelopeVisibleResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actions = New action_workbook_envelopevisible(ResolverActionAttributes.Property)

        _actions.Add(actions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnvelopeVisible"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.envelopevisible"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EnvelopeVisibleResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "envelopevisible"
        End Get
    End Property

    Public Class action_workbook_envelopevisible
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a workbook-tagged prior result is handled.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The setter reads the script value as a Boolean and converts it to text with CStr
                ' (True becomes "True"). It passes that text through UndoubleQuotes and assigns
                ' the resulting string to the workbook member.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim workbook = accessor.prev.result.Obj
                workbook.EnvelopeVisible = value
                ' As with EndStyle, a write leaves the workbook as the step result for chaining.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim workbook = accessor.prev.result.Obj
                Dim rangevalue = workbook.EnvelopeVisible
                ' A read wraps whatever the member returns as a Boolean result.
                accessor.result = BooleanType.Result(rangevalue)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Wraps the EoMonth worksheet function: the subject is a worksheet-function object and the result
''' type is Double.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EoMonthResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actions = New action_worksheetfunction_eomonth(ResolverActionAttributes.Property)
        ' Arg1 and Arg2, both typed with ObjectType.Id, are added to the action in this order, and
        ' Execute reads them back as accessor.param1 and accessor.param2.
        Dim p1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        actions.Add(p1)
        Dim p2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        actions.Add(p2)

        _actions.Add(actions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EoMonth"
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
            Return "excel.eomonth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EoMonthResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "eomonth"
        End Get
    End Property

    Public Class action_worksheetfunction_eomonth
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Despite its name, range holds the worksheet-function object taken from the previous
            ' step.
            Dim range = accessor.prev.result.Obj
            ' Both parameters are always read here, with no check of how many the script supplied.
            ' Each is converted by ScriptUtils.ParseAccessorParam before the call, and the numeric
            ' return is wrapped as a Double.
            Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim val = range.EoMonth(v1, v2)
            accessor.result = DoubleType.Result(val)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Single-argument counterpart to EoMonth, registering and reading only Arg1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ErfCResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim actions = New action_worksheetfunction_erfc(ResolverActionAttributes.Property)
        Dim p1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        actions.Add(p1)

        _actions.Add(actions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErfC"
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
            Return "excel.erfc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ErfCResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "erfc"
        End Get
    End Property

    Public Class action_worksheetfunction_erfc
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The worksheet-function type check is the same one EoMonth and Erf use, so all three
            ' resolvers accept the same subjects.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same flow as EoMonth: take the worksheet-function object, parse one argument, call
            ' ErfC and wrap the result as a Double.
            Dim range = accessor.prev.result.Obj
            Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim val = range.ErfC(v1)
            accessor.result = DoubleType.Result(val)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Erf registers two parameters, but its Execute accepts either one or two of them.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ErfResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Both Arg1 and Arg2 are declared here even though a one-argument call is also handled, since
    ''' Execute dispatches on the supplied count.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim actions = New action_worksheetfunction_erf(ResolverActionAttributes.Property)
        Dim p1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        actions.Add(p1)
        Dim p2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        actions.Add(p2)

        _actions.Add(actions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Erf"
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
            Return "excel.erf"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ErfResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "erf"
        End Get
    End Property

    Public Class action_worksheetfunction_erf
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Dispatch on the supplied argument count. Erf(0.5) takes this branch and calls the
            ' one-argument form, while Erf(0, 1) takes the next branch and passes both values on,
            ' as lower and upper limits.
            If accessor.Has1Params Then
                Dim range = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim val = range.Erf(v1)
                accessor.result = DoubleType.Result(val)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim range = accessor.prev.result.Obj
                Dim v1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim v2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim val = range.Erf(v1, v2)
                accessor.result = DoubleType.Result(val)
                accessor.resolved = True
            End If

            ' When neither one nor two parameters are present, no branch runs: resolved is left
            ' untouched and whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class
End Class
