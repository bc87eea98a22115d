' Defines named script elements under the excel subject as fixed lookups. XlTimePeriods and
' XlTimeUnit resolve on an ExcelType subject to a Result that carries only a type id. The member
' constants under them, and under ExcelXlToolbarProtectionType, resolve to fixed integers. Every
' class has the same shape: an Export attribute makes it discoverable as an IElementResolver,
' InitializeMetadata puts one nested action_noparam into _actions, and that action accepts only a
' parameterless accessor and writes its Result back onto it. Resolution chains through type ids
' (ExcelType, then ExcelXlTimePeriodsType, then IntegerType), and the dotted Id strings spell out
' the same path.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute from System.ComponentModel.Composition publishes this class under the
''' IElementResolver contract rather than under its concrete type. A container importing
''' IElementResolver parts therefore finds it. Removing the attribute or changing the contract type
''' would hide the element from that import.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlTimePeriodsResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' This is the resolver's only action. Every resolver in this file declares its own nested
    ''' class with this same name, which compiles because nested types are scoped by their
    ''' containing class. Code outside must qualify it, for example
    ''' XlTimePeriodsResolver.action_noparam.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the action key, the attributes chosen in InitializeMetadata, and then
            ' ExcelType.Id and ExcelXlTimePeriodsType.Id. Those are the same two ids, in the same
            ' order, that SubjectTypeIds and ResultTypeIds below return. Edit both places
            ' together, or the action and its resolver will report different types.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlTimePeriodsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an accessor with zero parameters is accepted. Any accessor carrying arguments
            ' gets False, so Execute is never reached with parameters it would silently ignore.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The resolver, scope and context arguments are not read. The outcome depends only on this
        ''' class, which is why the same Result shape comes back on every call.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new Result is created and only its TypeId is assigned. Its job is to mark the next
            ' step of the chain as an ExcelXlTimePeriodsType subject, which is the subject type
            ' the nine member constant resolvers below declare.
            Dim result As New Result
            result.TypeId = ExcelXlTimePeriodsType.Id
            ' The result is stored on the accessor and then flagged as resolved. The return value
            ' is read back from accessor.result, so the object returned and the object stored are
            ' the same instance.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    ''' <summary>
    ''' Registers one action with ResolverActionAttributes.None. Every member constant below passes
    ''' IsConstant instead, because this group element yields a typed Result rather than a fixed
    ''' value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.None)
        ' _actions is inherited, and this call adds its only entry. Adding a second action here
        ' would give CanHandle a competitor for the same zero-parameter accessor.
        _actions.Add(act)
    End Sub

    ''' <summary>
    ''' Name keeps its mixed case "XlTimePeriods". The Id further down is the all-lowercase dotted
    ''' form of the same element.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlTimePeriods"
        End Get
    End Property

    ''' <summary>
    ''' Must equal the result type id passed to the action constructor. Here it is
    ''' ExcelXlTimePeriodsType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is ExcelType.Id, matching the first type id the action constructor receives, so
    ''' this element is looked up on an ExcelType subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the identifier can be read without an instance. TypeId below returns it, keeping
    ''' the static and instance views identical. Its value "excel.xltimeperiods" is the prefix of
    ''' all nine member constant Ids in this group.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods"
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the shared Id instead of repeating the literal, so the two cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlTimePeriodsResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' Uses its own image key "xltimeperiods". Every member constant in this file uses "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xltimeperiods"
        End Get
    End Property
#End Region

End Class

''' <summary>
''' First of nine member constants of XlTimePeriods. Each takes an ExcelXlTimePeriodsType subject
''' and returns a distinct integer within that group. The nine values are 0, 1, 3, 4, 5, 6, 7, 8 and
''' 9; no resolver here returns 2 for this group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLastMonthResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is ExcelXlTimePeriodsType and the result is IntegerType. This action
            ' therefore applies to the typed Result that XlTimePeriodsResolver produces and hands
            ' back a plain integer.
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter gate as the group action. A constant takes no arguments, so any
        ''' accessor with parameters is turned away.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Trace: resolving XlTimePeriods on an ExcelType subject yields a Result typed
            ' ExcelXlTimePeriodsType. Resolving xlLastMonth on that Result matches this action and
            ' gives IntegerType.Result(5). Here the type id comes from IntegerType.Result rather
            ' than being assigned by hand as in the group resolvers.
            result = IntegerType.Result(5)
            accessor.result = result
            ' Sets resolved after storing the result, in the same order as every other action in
            ' this file.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        ' IsConstant matches what Execute does: the returned integer never depends on scope,
        ' context or accessor contents.
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    ''' <summary>
    ''' The mixed-case name "xlLastMonth" pairs with the lowercase last segment of the Id,
    ''' "xllastmonth". Keep the two aligned when renaming.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLastMonth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is ExcelXlTimePeriodsType.Id, so this constant is reachable only through a
    ''' Result typed by XlTimePeriodsResolver, not directly from ExcelType.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    ''' <summary>
    ''' The lowercase dotted path extends XlTimePeriodsResolver.Id by one segment. If the group Id
    ''' changes, these member Ids keep the old prefix unless edited too.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods.xllastmonth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlLastMonthResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' The "constant" image key is shared by every member constant here. These elements differ only
    ''' in name, Id, subject type and returned integer.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 4, the same integer xlNoChangesResolver returns under the toolbar protection group.
''' Values are distinct only within one subject type, so the integer alone does not show which
''' constant produced it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLastWeekResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Literal 4 is this element's entire behaviour. Changing it changes what every script
            ' using xlLastWeek receives.
            result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLastWeek"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Subject ExcelXlTimePeriodsType, like the other eight period constants. Only the Name, Id and
    ''' integer differ from xlLastMonthResolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods.xllastweek"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlLastWeekResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 8, the second-largest value in the period group after xlThisMonth's 9.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNextMonthResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids must stay ExcelXlTimePeriodsType and IntegerType,
            ' matching SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' A fixed integer with no calculation, so repeated resolutions give the same value,
            ' consistent with the IsConstant flag set in InitializeMetadata.
            result = IntegerType.Result(8)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNextMonth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' One dotted segment under "excel.xltimeperiods", in the same lowercase pattern as the
            ' other period constants.
            Return "excel.xltimeperiods.xlnextmonth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlNextMonthResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 7. Within the period group no other resolver uses this value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNextWeekResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Execute ignores all four arguments apart from writing to the accessor. The 7 is
            ' returned whatever scope the element is resolved in.
            result = IntegerType.Result(7)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNextWeek"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    ''' <summary>
    ''' The shared Id and the instance TypeId return the same string
    ''' "excel.xltimeperiods.xlnextweek".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods.xlnextweek"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlNextWeekResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 9, the largest integer produced anywhere in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlThisMonthResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' The result is built by IntegerType.Result, so its type id agrees with ResultTypeIds
            ' below.
            result = IntegerType.Result(9)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThisMonth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods.xlthismonth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlThisMonthResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 3, the same value xlNoDockingChangesResolver returns under the toolbar protection group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlThisWeekResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' As in every constant action, the Result is assigned to accessor.result and then read
            ' back for the return value.
            result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlThisWeek"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods.xlthisweek"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlThisWeekResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 0, which xlDaysResolver also returns under XlTimeUnit. Zero here is a real value, not a
''' missing one, so callers should not treat a 0 result as "unset".
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTodayResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Resolved is still set to True for the zero value. Whether the element resolved is
            ' carried by that flag, not by the number.
            result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    ''' <summary>
    ''' One action, flagged IsConstant like the other period constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlToday"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods.xltoday"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlTodayResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 6. Within the period group no other resolver uses this value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlTomorrowResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Execute never fails or branches. Once CanHandle has accepted a zero-parameter
            ' accessor, this value is always produced.
            result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTomorrow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods.xltomorrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlTomorrowResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 1, shared with xlMonthsResolver and xlNoButtonChangesResolver. That makes three elements
''' in this file that resolve to the same integer under different subject types.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlYesterdayResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimePeriodsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Only the literal differs from the sibling period actions. The surrounding
            ' resolve-and-return steps are identical.
            result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlYesterday"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimePeriodsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeperiods.xlyesterday"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlYesterdayResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' First of three member constants of XlTimeUnit: xlDays 0, xlMonths 1 and xlYears 2, a contiguous
''' run. Their subject is ExcelXlTimeUnitType, so they are not reachable from a Result typed
''' ExcelXlTimePeriodsType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDaysResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The first type id is ExcelXlTimeUnitType rather than ExcelXlTimePeriodsType. This
            ' switches the group the constant belongs to, while the result stays IntegerType.
            MyBase.New("noparam", attributes, ExcelXlTimeUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Returns 0, the lowest value of the time unit run.
            result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDays"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Must match the subject id passed in the action constructor, ExcelXlTimeUnitType.Id.
    ''' Otherwise the resolver and its action describe different subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimeUnitType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Id sits under "excel.xltimeunit", the Id returned by XlTimeUnitResolver, rather than
    ''' under the time periods path.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeunit.xldays"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlDaysResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' The middle of the time unit run. It returns 1, one more than xlDays and one less than xlYears.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlMonthsResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimeUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' The value 1 also appears under the period and toolbar groups. The subject type is
            ' what tells these elements apart.
            result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMonths"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimeUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeunit.xlmonths"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlMonthsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' The second group element, built like XlTimePeriodsResolver. It resolves on ExcelType and
''' produces a Result typed ExcelXlTimeUnitType, which is the subject the xlDays, xlMonths and
''' xlYears resolvers declare.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlTimeUnitResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' ExcelType in, ExcelXlTimeUnitType out. This is the same pair SubjectTypeIds and
            ' ResultTypeIds report below.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlTimeUnitType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' As in the period group resolver, only TypeId is set on a new Result. No
            ' IntegerType.Result call is made, because this element yields a typed handle rather
            ' than a number.
            Dim result As New Result
            result.TypeId = ExcelXlTimeUnitType.Id
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        ' Uses None rather than IsConstant, matching the other group element and unlike every
        ' member constant.
        Dim act As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlTimeUnit"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlTimeUnitType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "excel.xltimeunit" is the prefix of all three time unit constant Ids in this file.
            Return "excel.xltimeunit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlTimeUnitResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Its own image key, "xltimeunit", parallels "xltimeperiods" on the other group
            ' element.
            Return "xltimeunit"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Last of the time unit constants, returning 2. The value 2 appears nowhere else in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlYearsResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlTimeUnitType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Trace: resolving XlTimeUnit on ExcelType gives an ExcelXlTimeUnitType Result.
            ' Resolving xlYears on that Result matches this action and yields
            ' IntegerType.Result(2).
            result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlYears"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTimeUnitType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltimeunit.xlyears"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlYearsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' First of three constants whose subject is ExcelXlToolbarProtectionType. They return 1, 4 and 3
''' for xlNoButtonChanges, xlNoChanges and xlNoDockingChanges, each value distinct within this
''' group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNoButtonChangesResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject id is ExcelXlToolbarProtectionType.Id. The action therefore matches only
            ' a Result carrying that type id.
            MyBase.New("noparam", attributes, ExcelXlToolbarProtectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Returns 1, the same integer as xlYesterday and xlMonths. Only the subject type
            ' separates them.
            result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNoButtonChanges"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Matches the first type id in the action constructor. Changing one without the other
            ' breaks the pairing used for lookup.
            Return ExcelXlToolbarProtectionType.Id
        End Get
    End Property

    ''' <summary>
    ''' The lowercase dotted Id begins with "excel.xltoolbarprotection", mirroring the other groups'
    ''' Id pattern.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltoolbarprotection.xlnobuttonchanges"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlNoButtonChangesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 4, the same value as xlLastWeek under the period group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNoChangesResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlToolbarProtectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Fixed value 4, consistent with the IsConstant attribute registered for this action.
            result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNoChanges"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlToolbarProtectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' One segment under "excel.xltoolbarprotection", in lowercase like every other Id
            ' here.
            Return "excel.xltoolbarprotection.xlnochanges"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlNoChangesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
End Class

''' <summary>
''' Returns 3, which xlThisWeek also returns.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNoDockingChangesResolver
    Inherits AbstractExcelResolver
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlToolbarProtectionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Same resolve-and-return sequence as every constant action: build the integer Result,
            ' store it on the accessor, mark it resolved, and return the stored instance.
            result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
#Region "spec"
    ''' <summary>
    ''' One IsConstant action, matching the other toolbar protection constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_noparam(ResolverActionAttributes.IsConstant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNoDockingChanges"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlToolbarProtectionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xltoolbarprotection.xlnodockingchanges"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlNoDockingChangesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The shared "constant" image key, like every member constant above.
            Return "constant"
        End Get
    End Property
#End Region
End Class
