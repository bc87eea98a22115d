Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Member of XlFilterAllDatesInPeriod. The classes in this file are in alphabetical order, not
''' value order. By value they run Year 0, Month 1, Day 2, Hour 3, Minute 4, Second 5, from the
''' largest unit to the smallest.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterAllDatesInPeriodDayResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Nested action that does the work for the Day member; the resolver holds exactly one instance
    ''' of it in _actions, added by InitializeMetadata.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last two arguments are the subject and result type ids, the same pair that
            ' SubjectTypeIds and ResultTypeIds report below, so a change to either one must be
            ' made in both places to keep the action and its resolver agreeing.
            MyBase.New("noparam", attributes, ExcelXlFilterAllDatesInPeriodType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Matches only when the element is used without parameters; otherwise this action
        ''' reports that it cannot handle it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute writes the value into the accessor and also returns that same object, so a
        ''' caller can read the result from either place.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Day is 2, between Month at 1 and Hour at 3.
            accessor.result = IntegerType.Result(2)
            ' The resolved flag is set on every call, with no condition, because there is no
            ' failing branch once CanHandle has accepted the element.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Adds the single action; _actions gets exactly one entry here and in each sibling resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' 128 for a constant member, against 0 for the enum resolver. Keep all six members the
        ' same.
        _actions.Add(New action_noparam(128))
    End Sub
    ''' <summary>
    ''' Name keeps its mixed case, while Id uses the lowercased form, so renaming this member means
    ''' changing Id to match.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodDay"
        End Get
    End Property
    ''' <summary>
    ''' A single id string: every use of this member yields an integer, the same result type passed
    ''' to action_noparam's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is the XlFilterAllDatesInPeriod type itself, which ties all six members to one
    ''' parent.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFilterAllDatesInPeriodType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The parent id plus the lowercased Name: "excel.xlfilteralldatesinperiod" + "." +
            ' "xlfilteralldatesinperiodday".
            Return "excel.xlfilteralldatesinperiod.xlfilteralldatesinperiodday"
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id, so the id reached through an instance and the id reached through the
    ''' class name are always the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' All six resolvers return the same key here, "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Hour member. It has the same shape as the Day resolver and differs only in name, id and
''' value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterAllDatesInPeriodHourResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each resolver nests its own class called action_noparam; because the classes are nested, the
    ''' six share a name without clashing.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same arguments as the Day action: the subject type id first, then the integer result
            ' type id.
            MyBase.New("noparam", attributes, ExcelXlFilterAllDatesInPeriodType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params alone decides the outcome; an element carrying even one parameter gets
            ' False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Hour is 3. The six values 0 to 5 are all distinct, one per period.
            accessor.result = IntegerType.Result(3)
            ' As in Day, the flag is set right after the result, with no check between them.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The same single action with 128, as the rule in the Day resolver requires.
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodHour"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Integer result, as for every member of this group.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFilterAllDatesInPeriodType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Lowercasing the Name "xlFilterAllDatesInPeriodHour" gives the last segment,
            ' "xlfilteralldatesinperiodhour", which is appended after the parent id and a dot.
            Return "excel.xlfilteralldatesinperiod.xlfilteralldatesinperiodhour"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Keeps the instance id tied to the shared Id above.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Minute member, between Hour and Second in unit size.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterAllDatesInPeriodMinuteResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids here must stay equal to SubjectTypeIds and
            ' ResultTypeIds of this resolver.
            MyBase.New("noparam", attributes, ExcelXlFilterAllDatesInPeriodType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for a use without parameters; the If form has no other path to
            ' True.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The result is built fresh through IntegerType.Result on each call rather than held in a
        ''' field.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Minute is 4, one above Hour.
            accessor.result = IntegerType.Result(4)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' One action with 128, matching the other five resolvers.
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodMinute"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFilterAllDatesInPeriodType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' "xlFilterAllDatesInPeriodMinute" lowercased and placed after
            ' "excel.xlfilteralldatesinperiod." gives this string.
            Return "excel.xlfilteralldatesinperiod.xlfilteralldatesinperiodminute"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Same image key as its siblings.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Month member.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterAllDatesInPeriodMonthResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Identical base call to the other five actions; only the value in Execute and the
            ' outer class's names differ.
            MyBase.New("noparam", attributes, ExcelXlFilterAllDatesInPeriodType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The parameter test is the same across all six members.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Sets the result, marks it resolved, then returns it, in the same order as each sibling.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Month is 1, directly after Year at 0.
            accessor.result = IntegerType.Result(1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' A single action, built with the same 128 as the others.
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodMonth"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFilterAllDatesInPeriodType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the parent id plus lowercased Name rule, ending in "month".
            Return "excel.xlfilteralldatesinperiod.xlfilteralldatesinperiodmonth"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Instance access returns the shared Id.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Second member, the smallest unit of the six.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterAllDatesInPeriodSecondResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Type ids again match this resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlFilterAllDatesInPeriodType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameters make this action decline, as in the other five.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' No input is read from resolver, scope or context; the value depends on nothing but this
        ''' class.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Second is 5, the highest value of the six.
            accessor.result = IntegerType.Result(5)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The same single action and 128 as the other resolvers.
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodSecond"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFilterAllDatesInPeriodType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id, a dot, then "xlFilterAllDatesInPeriodSecond" lowercased.
            Return "excel.xlfilteralldatesinperiod.xlfilteralldatesinperiodsecond"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Keeps TypeId equal to the shared Id.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class

''' <summary>
''' Year member, the largest unit.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterAllDatesInPeriodYearResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject type id and integer result type id as the five sibling actions.
            MyBase.New("noparam", attributes, ExcelXlFilterAllDatesInPeriodType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same Has0Params test as its siblings: any parameters make this action
            ' decline.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Execute takes four arguments and uses only accessor.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Year is 0. Here zero is a real value, still typed IntegerType and marked
            ' resolved, not an empty result.
            accessor.result = IntegerType.Result(0)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' One action with 128; it must match the other five, per the rule noted in the Day
        ' resolver.
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing this Name gives the final segment of Id below.
            Return "xlFilterAllDatesInPeriodYear"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFilterAllDatesInPeriodType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Parent id plus lowercased Name, ending in "year".
            Return "excel.xlfilteralldatesinperiod.xlfilteralldatesinperiodyear"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Instance and shared ids are the same string.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' "constant", like the other five members.
            Return "constant"
        End Get
    End Property
End Class
