' Seven MEF-exported resolvers let the script engine reach error-related members of spreadsheet
' objects. Each resolver fills its action list in InitializeMetadata. At run time an action's
' CanHandle checks the type id of the previous accessor's result; Execute then takes that result's
' object, reads or assigns one member on it, wraps what comes back with a type's Result helper,
' and marks the accessor resolved. ErrorBar forwards three to five parsed arguments; ErrorMessage,
' ErrorTitle and the pivot-table ErrorString can also assign a string; the rest only read. Each
' resolver's SubjectTypeIds and ResultTypeIds repeat the type ids passed to its actions' base
' constructors.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The Export attribute is what lets the composition container find this class as an
''' IElementResolver; without it the resolver is never offered to scripts, even though the class
''' still compiles.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ErrorBarResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Action for a series subject that calls ErrorBar with however many arguments the script
    ''' supplied, choosing the call by argument count.
    ''' </summary>
    Public Class action_series_errorbar
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments are the subject keyword, the attributes, the accepted subject type id
            ' and the produced type id; the last two must stay in step with SubjectTypeIds and
            ' ResultTypeIds further down.
            MyBase.New("series", attributes, ExcelSeriesType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked, so accessor.prev must already be set
            ' when this runs; resolver, scope and context are unused, and any result typed
            ' ExcelSeriesType qualifies whatever its object holds.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then 'excel.series -> *
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The flags are checked as Has3Params, then Has4Params, then Has5Params, and the first
            ' true one wins; when none is true no branch runs, resolved is not touched, and
            ' accessor.result is returned as it was.
            If accessor.Has3Params Then
                ' o is the object held by the previous result, which CanHandle has confirmed
                ' carries the series type id.
                Dim o = accessor.prev.result.Obj
                ' Arguments are parsed one by one and passed by position, so param1 to param5 line
                ' up with Direction, Include, Type, Amount and MinusValues as declared in
                ' InitializeMetadata; a three-argument call, for example, supplies Direction,
                ' Include and Type only.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Whatever ErrorBar returns is wrapped as a plain ObjectType result, matching the
                ' result type given to the base constructor, so later accessors get no
                ' error-bar-specific type id from it.
                Dim result = o.ErrorBar(p1, p2, p3)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Amount is parsed from param4 and passed fourth; the result is wrapped the same
                ' way as in the three-argument branch.
                Dim result = o.ErrorBar(p1, p2, p3, p4)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' param5 supplies MinusValues, the last declared parameter.
                Dim result = o.ErrorBar(p1, p2, p3, p4, p5)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            ' Returned whether or not a branch ran; only the branches set accessor.resolved.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Declares a single action and its five parameters; the order of the Add calls is the
    ''' positional order Execute uses for param1 to param5, so reordering them here without changing
    ''' Execute would mislabel the arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim o = New action_series_errorbar(ResolverActionAttributes.None)
        o.Add(New ElementResolverParameter("Direction", ExcelXlErrorBarDirectionType.Id, False))
        o.Add(New ElementResolverParameter("Include", ExcelXlErrorBarIncludeType.Id, False))
        o.Add(New ElementResolverParameter("Type", ExcelXlErrorBarTypeType.Id, False))
        ' Amount and MinusValues take ObjectType, unlike the first three, which each use their own
        ' type id.
        o.Add(New ElementResolverParameter("Amount", ObjectType.Id, False))
        o.Add(New ElementResolverParameter("MinusValues", ObjectType.Id, False))
        ' The action, with its parameter list, is used by the resolver only once it is in
        ' _actions.
        _actions.Add(o)

    End Sub

    ''' <summary>
    ''' Name matches the member ErrorBar that Execute calls on the subject.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErrorBar"
        End Get
    End Property

    ''' <summary>
    ''' One subject type id here; ErrorStringResolver further down shows the comma-joined form used
    ''' when a resolver accepts several.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides a base Id of the same name rather than overriding it, because shared members
    ''' cannot be overridden; TypeId forwards to it so the instance reports the same string.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.errorbar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "errorbar"
        End Get
    End Property
End Class


''' <summary>
''' Reads the ErrorBars member of a series and types the result as ExcelErrorBarsType.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ErrorBarsResolver
    Inherits AbstractExcelResolver

    Public Class action_series_errorbars
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The produced type is ExcelErrorBarsType rather than ObjectType, which gives later
            ' accessors a specific type id to match, unlike ErrorBar's result.
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelErrorBarsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then 'excel.series -> *
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute takes no parameters and never looks at isSettingValue, so every call is a read
        ''' of ErrorBars, and it always sets resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim result = o.ErrorBars
            accessor.result = ExcelErrorBarsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_series_errorbars(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErrorBars"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelErrorBarsType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.errorbars"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "errorbars"
        End Get
    End Property
End Class


''' <summary>
''' Reads ErrorCheckingOptions from an application subject, giving an ExcelErrorCheckingOptionsType
''' result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ErrorCheckingOptionsResolver
    Inherits AbstractExcelResolver

    Public Class action_application_errorcheckingoptions
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelErrorCheckingOptionsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed ExcelApplicationType; a series or range subject
            ' falls through to False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then 'excel.application -> *
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Read-only: as with ErrorBars, isSettingValue is not consulted.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim result = o.ErrorCheckingOptions
            accessor.result = ExcelErrorCheckingOptionsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_application_errorcheckingoptions(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErrorCheckingOptions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelErrorCheckingOptionsType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.errorcheckingoptions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "errorcheckingoptions"
        End Get
    End Property
End Class


''' <summary>
''' Gets or sets the ErrorMessage string of a validation subject through a single action.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ErrorMessageResolver
    Inherits AbstractExcelResolver

    Public Class action_validation_errormessage
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' StringType is the result for reads, although a set returns the validation result
            ' instead, as Execute shows.
            MyBase.New("validation", attributes, ExcelValidationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelValidationType.Id Then 'excel.validation -> *
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' When the script assigns, accessor.value.StrVal goes through
            ' ScriptUtils.UndoubleQuotes first, so the stored message is that function's output,
            ' not the value's string as given.
            If accessor.isSettingValue Then
                Dim err = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o = accessor.prev.result.Obj
                o.ErrorMessage = err
                ' After a set, the accessor keeps the previous result, still typed
                ' ExcelValidationType, instead of a string, so the chain stays on the validation
                ' object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim result = o.ErrorMessage
                ' Reads wrap the current message as a StringType result.
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_validation_errormessage(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErrorMessage"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelValidationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.errormessage"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "errormessage"
        End Get
    End Property
End Class


''' <summary>
''' Reads the Errors member of a range subject and types it as ExcelErrorsType; read-only, with no
''' parameters.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ErrorsResolver
    Inherits AbstractExcelResolver

    Public Class action_range_errors
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelErrorsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then 'excel.range -> *
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same read pattern as ErrorBars: take the previous object, read Errors, wrap it, mark
        ''' resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim result = o.Errors
            accessor.result = ExcelErrorsType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_range_errors(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Errors"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelErrorsType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.errors"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "errors"
        End Get
    End Property
End Class


''' <summary>
''' One resolver name, ErrorString, served by three actions, one per subject type: the ODBC and OLE
''' DB error actions only read, while the pivot-table action can also assign.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ErrorStringResolver
    Inherits AbstractExcelResolver

    Public Class action_odbcerror_errorstring
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odbcerror", attributes, ExcelODBCErrorType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches ExcelODBCErrorType only; the other two actions in this resolver test their
            ' own ids.
            If accessor.prev.result.TypeId = ExcelODBCErrorType.Id Then 'excel.odbcerror -> *
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Read-only: an assignment reaching this action is still handled as a read.
            Dim o = accessor.prev.result.Obj
            Dim result = o.ErrorString
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_oledberror_errorstring
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oledberror", attributes, ExcelOLEDBErrorType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Same as the ODBC action, but for a previous result typed ExcelOLEDBErrorType.
            If accessor.prev.result.TypeId = ExcelOLEDBErrorType.Id Then 'excel.oledberror -> *
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim result = o.ErrorString
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pivottable_errorstring
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then 'excel.pivottable -> *
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The set path mirrors ErrorMessageResolver: the value passes through UndoubleQuotes,
            ' is assigned to ErrorString, and the pivot-table result is kept as accessor.result.
            If accessor.isSettingValue Then
                Dim err = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o = accessor.prev.result.Obj
                o.ErrorString = err
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim result = o.ErrorString
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' All three actions are registered, and each is limited by its CanHandle to one subject type
    ''' id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_odbcerror_errorstring(ResolverActionAttributes.None))
        _actions.Add(New action_oledberror_errorstring(ResolverActionAttributes.None))
        _actions.Add(New action_pivottable_errorstring(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErrorString"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject ids are joined with commas and no spaces, in the same order as the actions
            ' are registered, covering the three type ids the actions accept.
            Return ExcelODBCErrorType.Id + "," + ExcelOLEDBErrorType.Id + "," + ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.errorstring"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "errorstring"
        End Get
    End Property
End Class


''' <summary>
''' Same shape as ErrorMessageResolver, but for the ErrorTitle member of a validation.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ErrorTitleResolver
    Inherits AbstractExcelResolver

    Public Class action_validation_errortitle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("validation", attributes, ExcelValidationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelValidationType.Id Then 'excel.validation -> *
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' A set returns the validation result, so a chained access continues on the validation; a
        ''' get returns the title as StringType.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned title is taken from the value's string form after UndoubleQuotes,
                ' as with the message and the pivot-table error string.
                Dim err = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim o = accessor.prev.result.Obj
                o.ErrorTitle = err
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim result = o.ErrorTitle
                accessor.result = StringType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_validation_errortitle(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ErrorTitle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelValidationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            ' Each resolver's Id is excel. followed by its lowercase name, and ErrorTitle follows
            ' the same pattern.
            Return "excel.errortitle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "errortitle"
        End Get
    End Property
End Class
