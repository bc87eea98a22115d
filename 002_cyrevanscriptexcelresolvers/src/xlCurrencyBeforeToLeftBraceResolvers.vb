Imports cyrevan.script
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "Application.International(xlApplicationInternational)"
''' <summary>
''' Each constant in this region is a separate class, exported to MEF as IElementResolver. The
''' container finds it only through this attribute, so without it scripts cannot use
''' xlCurrencyBefore. The classes in this region differ only in Name, Id and the integer
''' returned from Execute.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCurrencyBeforeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action this constant has. Any form with arguments finds no matching
    ''' action here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The action receives ActionNoParamResolver, and its constructor hands that value straight
        ' to the base ElementResolverAction together with the "noparam" action name. The flag and
        ' the name therefore arrive together in the one action this resolver registers.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        ' _actions is inherited from AbstractExcelResolver. This method adds to it without
        ' checking what it already holds, so each call to InitializeMetadata appends another
        ' action_noparam instance.
        _actions.Add(a)
    End Sub
    ''' <summary>
    ''' The identifier as scripts write it, in mixed case. The Id below is the lower-case form
    ''' of the same name.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            ' Must stay in step with the last segment of Id. Lower-casing "xlCurrencyBefore" gives
            ' "xlcurrencybefore", the tail of "excel.xlapplicationinternational.xlcurrencybefore".
            ' Renaming one without the other leaves the two out of step.
            Return "xlCurrencyBefore"
        End Get
    End Property
    ''' <summary>
    ''' Returns one type id as a String even though the property name is plural. No list is built
    ''' here.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The constant evaluates to an integer. This must match the result type passed to
            ' the action's constructor.
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Like ResultTypeIds, this is a single id string, not a collection of subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Ties this constant to the xlApplicationInternational subject type, the same
            ' subject the action is built for.
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so the id can be used without an instance. It is built from
    ''' excel.xlapplicationinternational plus the constant name in lower case. TypeId returns it
    ''' unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' A fixed literal, not computed from Name at run time. The match between Name and Id
            ' is therefore kept by hand only.
            Return "excel.xlapplicationinternational.xlcurrencybefore"
        End Get
    End Property
    ''' <summary>
    ''' The instance-level counterpart that the base class requires. It carries no value of its own.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Reads the Shared Id, so TypeId and Id can never give different strings for this
            ' class.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Marks the element as a constant for display. Every resolver in this region uses
            ' the same key.
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Every resolver in this region declares its own nested action_noparam. The unqualified
    ''' name in InitializeMetadata binds to the one nested in the same class. Moving the action
    ''' out, or sharing one action class, would make different constants return the same code.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' attributes is whatever InitializeMetadata passes, which in this class is always
        ''' ActionNoParamResolver. The constructor neither checks nor changes it.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids given here must agree with SubjectTypeIds and
            ' ResultTypeIds of the outer class, because both describe the same integer
            ' constant on the international subject.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Of the four parameters only accessor is read, so the answer depends only on whether the
        ''' reference carries arguments. A Nothing accessor raises a NullReferenceException when
        ''' Has0Params is read.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only a bare reference with no arguments qualifies. With any argument this
            ' returns False, and no action of this resolver takes the element. The If
            ' expression gives the same value as Has0Params alone.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Execute does not test Has0Params itself. Called directly on an accessor that has
        ''' arguments, it still yields the integer 37, because the argument check exists only in
        ''' CanHandle. resolver, scope and context are not used here.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 37 is the application's fixed code for xlCurrencyBefore. A script passes this
            ' number to Application.International, so it must equal the application's own
            ' value for this member, not a local numbering.
            Dim result As Result = IntegerType.Result(37)
            ' The result is stored on the accessor and the resolved flag is set, besides being
            ' returned. The accessor therefore carries the outcome as well as the return
            ' value, and both refer to the same Result.
            accessor.result = result
            ' Raised only after result has been written, so within this call the flag never stands
            ' True over an empty result. If IntegerType.Result throws, neither field is touched.
            accessor.resolved = True
            ' Returns the value read back from the accessor rather than the local variable. The
            ' caller gets whatever accessor.result yields after the assignment.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Exported under the same contract type as xlCurrencyBeforeResolver. What sets this export apart
''' is only the Name, Id and integer it supplies.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCurrencyCodeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Binds to xlCurrencyCodeResolver.action_noparam, the class nested below, and not to the
        ' one inside xlCurrencyBeforeResolver. Inside this class the nested declaration is the
        ' nearest match for the unqualified name.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    ''' <summary>
    ''' The spelling used in scripts. A bare reference to xlCurrencyCode passes through CanHandle
    ''' and Execute below and ends as an integer Result of 25.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCurrencyCode"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    ''' <summary>
    ''' Can be read as xlCurrencyCodeResolver.Id without creating a resolver instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' The subject prefix followed by Name in lower case: "xlCurrencyCode" becomes
            ' "xlcurrencycode".
            Return "excel.xlapplicationinternational.xlcurrencycode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Nested action with the same name as in the other resolvers. It is reached only through
    ''' this class's InitializeMetadata.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the same subject and result ids as every other action in this region. Only the
            ' enclosing class and the value in Execute differ.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Example: a bare xlCurrencyCode has zero arguments, so Has0Params is True and this
        ''' returns True. The same name written with one argument returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Accepts only the argument-free form, as for every constant in this region.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 25 is the application's code for xlCurrencyCode. The codes in this region do not
            ' follow the alphabetical order of the classes, so each one is checked against the
            ' application on its own.
            Dim result As Result = IntegerType.Result(25)
            accessor.result = result
            ' Execute never resets resolved to False. It only raises the flag.
            accessor.resolved = True
            ' The declared return type is Object, so callers receive the Result without its static
            ' type and must cast it to use it as a Result.
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlCurrencyDigitsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action per constant, built with the same attributes flag that every class in this
        ' region uses.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    ''' <summary>
    ''' "xlCurrencyDigits" here and "xlcurrencydigits" at the end of Id differ only in letter case.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCurrencyDigits"
        End Get
    End Property
    ''' <summary>
    ''' Integer, matching the IntegerType.Result(27) that Execute builds.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    ''' <summary>
    ''' The shared id string. TypeId below hands it back unchanged for every instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlapplicationinternational.xlcurrencydigits"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Its full name is xlCurrencyDigitsResolver.action_noparam, so it does not clash with the
    ''' classes of the same name nested in the other resolvers.
    ''' </summary>
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' "noparam" is the action name given to the base class. It is the same literal in
            ' every action here, so it does not tell the constants apart.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The If wrapper maps True to True and False to False, so Has0Params decides alone.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlCurrencyDigits reaches this method, which creates an integer Result of
        ''' 27, stores it on the accessor, flags it resolved and returns it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 27 is the application's code for xlCurrencyDigits. It sits next to
            ' xlCurrencyCode's 25 only by the application's numbering, not by any rule here.
            Dim result As Result = IntegerType.Result(27)
            accessor.result = result
            ' Set on every call that gets this far. No branch skips it.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Each constant is a whole class. Adding a constant means copying a class like this one, export
''' attribute and nested action included.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCurrencyLeadingZerosResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses the nested action of this class, so the value later returned is 40 and not a
        ' neighbour's code.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCurrencyLeadingZeros"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Must remain the lower-case form of Name: "xlCurrencyLeadingZeros" maps to
            ' "xlcurrencyleadingzeros" after the "excel.xlapplicationinternational." prefix.
            Return "excel.xlapplicationinternational.xlcurrencyleadingzeros"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Called only from this class's InitializeMetadata, which always passes
        ''' ActionNoParamResolver.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Any argument count above zero makes this return False.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlCurrencyLeadingZeros yields an integer Result of 40. The resolver,
        ''' scope and context arguments are not consulted.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 40 is the application's code for xlCurrencyLeadingZeros. A wrong value still
            ' resolves without error but reads a different international setting.
            Dim result As Result = IntegerType.Result(40)
            accessor.result = result
            accessor.resolved = True
            ' Hands back the stored Result typed as Object.
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlCurrencyMinusSignResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Adds the only entry this class puts into the inherited _actions. No other action is
        ' defined for xlCurrencyMinusSign.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Name, Id and the 38 in Execute are the three values that set this class apart from
            ' its neighbours. Everything else is identical.
            Return "xlCurrencyMinusSign"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The same subject id that the nested action passes to its base constructor.
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' A literal id. "xlCurrencyMinusSign" lower-cased is "xlcurrencyminussign".
            Return "excel.xlapplicationinternational.xlcurrencyminussign"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the argument count of the reference matters here. The other three parameters
            ' are ignored.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlCurrencyMinusSign stores an integer Result of 38 on the accessor and
        ''' returns it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 38 is the application's code for xlCurrencyMinusSign. It must stay distinct from
            ' the other codes in this region, or two names would read the same setting.
            Dim result As Result = IntegerType.Result(38)
            accessor.result = result
            ' Raised only after the result field has been written.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlCurrencyNegativeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attributes value passed here is the only argument the action's constructor takes.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Pairs with the Id "excel.xlapplicationinternational.xlcurrencynegative" below.
            Return "xlCurrencyNegative"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Must agree with the subject id handed to the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlapplicationinternational.xlcurrencynegative"
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id, so the instance view and the shared view never differ for this class.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the subject id before the result id, the same pairing the outer class reports
            ' through SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: with no arguments the reference resolves to an integer Result of 28. The
        ''' resolver, scope and context arguments play no part.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 28 is the application's code for xlCurrencyNegative.
            Dim result As Result = IntegerType.Result(28)
            ' Overwrites any result the accessor held before this call.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlCurrencySpaceBeforeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constructed from this class's own nested action_noparam, whose Execute returns 36.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' "xlCurrencySpaceBefore" here and "xlcurrencyspacebefore" at the end of Id.
            Return "xlCurrencySpaceBefore"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' A fixed literal with the same prefix as every Id in this region.
            Return "excel.xlapplicationinternational.xlcurrencyspacebefore"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Built with the same arguments as every action in this region.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' True for the bare name and False once any argument is given.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlCurrencySpaceBefore produces an integer Result of 36, which is stored
        ''' on the accessor and also returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 36 is the application's code for xlCurrencySpaceBefore, one below
            ' xlCurrencyBefore's 37 in the application's numbering.
            Dim result As Result = IntegerType.Result(36)
            accessor.result = result
            ' Becomes True on every call that reaches this line.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlCurrencyTrailingZerosResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This method does not check whether _actions already holds an action, so each call to it
        ' adds another one.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' The script spelling. Its lower-case form "xlcurrencytrailingzeros" ends the Id
            ' below.
            Return "xlCurrencyTrailingZeros"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix plus the lower-cased Name. No code derives one from the other.
            Return "excel.xlapplicationinternational.xlcurrencytrailingzeros"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Returns False for any reference that carries arguments.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlCurrencyTrailingZeros resolves to an integer Result of 39.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 39 is the application's code for xlCurrencyTrailingZeros.
            Dim result As Result = IntegerType.Result(39)
            ' Replaces any earlier result stored on this accessor.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' The first date-related constant in this region. It is exported the same way as the currency
''' constants.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDateOrderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' "xlDateOrder" lower-cased is "xldateorder", the last segment of Id.
            Return "xlDateOrder"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' An integer result, the same type as every constant here.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlapplicationinternational.xldateorder"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Has0Params alone decides. Bare xlDateOrder gives True.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlDateOrder yields an integer Result of 32. Nothing in this method
        ''' depends on the scope or context passed in.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 32 is the application's code for xlDateOrder. The value names the setting to
            ' query, not a date order itself.
            Dim result As Result = IntegerType.Result(32)
            accessor.result = result
            ' The flag is set in the same call that stores the result, so both change together on
            ' the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDateSeparatorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers this class's own action_noparam, the one whose Execute returns 17.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Paired with "excel.xlapplicationinternational.xldateseparator" in Id.
            Return "xlDateSeparator"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' A literal id. Keep it the lower-case form of Name if Name changes.
            Return "excel.xlapplicationinternational.xldateseparator"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The same argument-free test as every action in this region.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlDateSeparator gives an integer Result of 17, stored on the accessor
        ''' and returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 17 is the application's code for xlDateSeparator. It selects which separator to
            ' report; it is not the separator character.
            Dim result As Result = IntegerType.Result(17)
            accessor.result = result
            ' Set to True after the result assignment. It is never cleared here.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDayCodeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The only action this resolver registers, so any call with arguments has no action to
        ' take it.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' The script spelling. The Id below is "excel.xlapplicationinternational.xldaycode".
            Return "xlDayCode"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' A fixed literal with the shared subject prefix.
            Return "excel.xlapplicationinternational.xldaycode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' True only for the bare name.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlDayCode yields an integer Result of 21.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 21 is the application's code for xlDayCode.
            Dim result As Result = IntegerType.Result(21)
            accessor.result = result
            ' Raised on every call that reaches this line.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDayLeadingZeroResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' "xlDayLeadingZero" lower-cased is "xldayleadingzero", the last segment of Id.
            Return "xlDayLeadingZero"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Must change together with Name if the constant is renamed.
            Return "excel.xlapplicationinternational.xldayleadingzero"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Zero arguments gives True. Any other count gives False.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlDayLeadingZero yields an integer Result of 42.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 42 is the application's code for xlDayLeadingZero, the highest code in this
            ' region.
            Dim result As Result = IntegerType.Result(42)
            ' Overwrites any result already on the accessor.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDecimalSeparatorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' Pairs with the Id "excel.xlapplicationinternational.xldecimalseparator".
            Return "xlDecimalSeparator"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' A literal, not derived from Name at run time.
            Return "excel.xlapplicationinternational.xldecimalseparator"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the argument count is tested. The values of resolver, scope and context do not
            ' affect the outcome.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlDecimalSeparator yields an integer Result of 3.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 3 is the application's code for xlDecimalSeparator, the lowest code in this
            ' region. It is a setting selector, not a character or a digit count.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            ' Set only after result is stored. No error path clears it.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlGeneralFormatNameResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' The script spelling. Its lower-case form ends the Id below.
            Return "xlGeneralFormatName"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' The subject prefix followed by "xlgeneralformatname".
            Return "excel.xlapplicationinternational.xlgeneralformatname"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Accepts only the argument-free form.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlGeneralFormatName yields an integer Result of 26, the same result type
        ''' that ResultTypeIds reports.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 26 is the application's code for xlGeneralFormatName. The result type is still
            ' an integer; any name comes from the application when it is queried with this
            ' code.
            Dim result As Result = IntegerType.Result(26)
            ' Overwrites any result the accessor held before this call.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlHourCodeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' "xlHourCode" here and "xlhourcode" at the end of Id.
            Return "xlHourCode"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' A fixed literal. No code keeps it in step with Name automatically.
            Return "excel.xlapplicationinternational.xlhourcode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' True only when the reference carries no arguments.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlHourCode yields an integer Result of 22.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 22 is the application's code for xlHourCode.
            Dim result As Result = IntegerType.Result(22)
            accessor.result = result
            accessor.resolved = True
            ' Set after the result is in place.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' The last class in this region, which runs alphabetically from xlCurrencyBefore to xlLeftBrace.
''' It is exported like the others.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLeftBraceResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers this class's nested action_noparam, whose Execute returns 12.
        Dim a = New action_noparam(ResolverActionAttributes.ActionNoParamResolver)
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            ' "xlLeftBrace" lower-cased is "xlleftbrace", the last segment of Id.
            Return "xlLeftBrace"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Must stay the lower-case form of Name under the same subject prefix.
            Return "excel.xlapplicationinternational.xlleftbrace"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Same test as every action in this region: Has0Params alone decides.
            Return If(accessor.Has0Params, True, False)
        End Function

        ''' <summary>
        ''' Example: a bare xlLeftBrace yields an integer Result of 12. The resolver, scope and
        ''' context arguments are unused.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' 12 is the application's code for xlLeftBrace. It selects the setting; it is not
            ' the brace character.
            Dim result As Result = IntegerType.Result(12)
            accessor.result = result
            accessor.resolved = True
            ' Returns the stored Result as Object, like every Execute in this region.
            Return accessor.result
        End Function
    End Class
End Class

#End Region
