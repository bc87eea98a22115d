' Exposes Excel object-model members to a script engine as resolvers: one resolver per member,
' each exported through MEF so a composition container can find it as an IElementResolver. Each
' resolver builds its action objects in InitializeMetadata and publishes its name, subject type
' ids, result type id and image key. When a script step follows a prior step, an action's
' CanHandle compares the prior result's type id with its subject type. Execute then reads, calls
' or assigns the member on that prior object through late binding, wraps the outcome in a typed
' result and marks the accessor resolved. Read/write members branch on isSettingValue; read-only
' members and worksheet functions always read or call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF Export attribute registers the class under the IElementResolver contract; without it the
''' container never discovers this resolver, even though the class still compiles.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ExtentResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Registers one action per page-break kind. Both actions produce the same result type, and
    ''' each one's CanHandle picks it only for its own subject type.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_hpagebreak_extent As New action_hpagebreak_extent(ResolverActionAttributes.None)
        ' _actions is inherited from the base resolver, and only actions added here are offered to
        ' the engine.
        Me._actions.Add(act_hpagebreak_extent)
        
        Dim act_vpagebreak_extent As New action_vpagebreak_extent(ResolverActionAttributes.None)
        Me._actions.Add(act_vpagebreak_extent)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Extent"
        End Get
    End Property

    ''' <summary>
    ''' Returns a comma-joined list of both subject type ids, one per registered action. If an
    ''' action is added or removed, this list should change with it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelHPageBreakType.Id + "," + ExcelVPageBreakType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlPageBreakExtentType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member of the same name, so Id is reachable without an instance, and
    ''' TypeId below returns the same string from an instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.extent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "extent"
        End Get
    End Property

    ''' <summary>
    ''' Handles the horizontal page-break subject. Its Execute is identical to the vertical
    ''' action's, and only the subject type passed to the base and checked in CanHandle differs.
    ''' </summary>
    Public Class action_hpagebreak_extent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Base arguments are, in order, an action name, the attributes, the subject type id
            ' this action accepts and the result type id it produces.
            MyBase.New("hpagebreak", attributes, ExcelHPageBreakType.Id, ExcelXlPageBreakExtentType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The choice depends only on the type id of the previous step's result. accessor.prev
            ' and its result must already be set, because neither is checked for Nothing.
            If (accessor.prev.result.TypeId = ExcelHPageBreakType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' subject is typed Object, so every member access on it is late-bound and resolved at
            ' run time. A subject without the member fails only when this line's successor
            ' executes.
            Dim subject As Object = accessor.prev.result.Obj
            Dim action = subject.Extent
            ' The raw value is wrapped in the page-break extent result type, so later steps see a
            ' result whose TypeId matches what ResultTypeIds declares.
            accessor.result = ExcelXlPageBreakExtentType.Result(action)
            ' Setting resolved signals that this action produced the step's value. The same result
            ' is also returned so callers can use either one.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
    Public Class action_vpagebreak_extent
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("vpagebreak", attributes, ExcelVPageBreakType.Id, ExcelXlPageBreakExtentType.Id)
        End Sub

        ''' <summary>
        ''' A horizontal page break never matches here, so for a given prior result at most one of
        ''' the two actions in this resolver accepts it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelVPageBreakType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            Dim action = subject.Extent
            accessor.result = ExcelXlPageBreakExtentType.Result(action)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
<Export(GetType(IElementResolver))> _
Public Class ExtrusionColorResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' A single read-only action. Execute never checks isSettingValue, so this resolver only reads
    ''' the property.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_threedformat_extrusioncolor As New action_threedformat_extrusioncolor(ResolverActionAttributes.None)
        Me._actions.Add(act_threedformat_extrusioncolor)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ExtrusionColor"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelColorFormatType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.extrusioncolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "extrusioncolor"
        End Get
    End Property

    Public Class action_threedformat_extrusioncolor
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, ExcelColorFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelThreeDFormatType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' The property yields a color-format object rather than a scalar. Wrapping it as
            ' ExcelColorFormatType lets a following step resolve members against it.
            Dim action = subject.ExtrusionColor
            accessor.result = ExcelColorFormatType.Result(action)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
<Export(GetType(IElementResolver))> _
Public Class ExtrusionColorTypeResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The only action here supports both reading and assigning the property, and Execute chooses
    ''' between them.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_threedformat_extrusioncolortype As New action_threedformat_extrusioncolortype(ResolverActionAttributes.None)
        Me._actions.Add(act_threedformat_extrusioncolortype)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ExtrusionColorType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoExtrusionColorTypeType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.extrusioncolortype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "extrusioncolortype"
        End Get
    End Property

    Public Class action_threedformat_extrusioncolortype
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoExtrusionColorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelThreeDFormatType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue selects between the assignment path, which leaves the chain on the same
        ''' subject, and the read path, which moves the chain to the property's value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is taken as AnyVal, converted to a string, then stripped of
                ' surrounding double quotes by UndoubleQuotes. A script literal written in quotes
                ' therefore arrives as its bare text.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim subject As Object = accessor.prev.result.Obj
                ' The string is assigned through late binding, so any conversion to the property's
                ' own type happens at run time and fails there if the text cannot be converted.
                subject.ExtrusionColorType = value
                ' After an assignment the step's result is the prior result itself. A following
                ' step therefore continues on the same 3D-format object, not on the assigned
                ' value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' The read path wraps the raw property value in the MsoExtrusionColorType result
                ' type declared in ResultTypeIds.
                Dim action = subject.ExtrusionColorType
                accessor.result = OfficeMsoExtrusionColorTypeType.Result(action)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
<Export(GetType(IElementResolver))> _
Public Class FactDoubleResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Declares one argument, named Arg1, typed as the generic object type. The sibling Fact
    ''' resolver types its single argument as double.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_worksheetfunction_factdouble As New action_worksheetfunction_factdouble(ResolverActionAttributes.None)
        Dim act_worksheetfunction_factdouble_param1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        ' Parameters are matched by the order they are added. The first added parameter
        ' corresponds to accessor.param1 in Execute.
        act_worksheetfunction_factdouble.Add(act_worksheetfunction_factdouble_param1)
        Me._actions.Add(act_worksheetfunction_factdouble)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FactDouble"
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

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.factdouble"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "factdouble"
        End Get
    End Property

    Public Class action_worksheetfunction_factdouble
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' The accessor numbers parameters from 1, while the local names count from 0, so
            ' param0 holds the first script argument.
            Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' A late-bound call on the worksheet-function object with the parsed argument.
            ' Whatever it returns is wrapped as a double result.
            Dim action = subject.FactDouble(param0)
            accessor.result = DoubleType.Result(action)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
<Export(GetType(IElementResolver))> _
Public Class FactResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' One argument, typed as double, matching the single ParseAccessorParam call in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_worksheetfunction_fact As New action_worksheetfunction_fact(ResolverActionAttributes.None)
        Dim act_worksheetfunction_fact_param1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        act_worksheetfunction_fact.Add(act_worksheetfunction_fact_param1)
        Me._actions.Add(act_worksheetfunction_fact)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Fact"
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

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.fact"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fact"
        End Get
    End Property

    Public Class action_worksheetfunction_fact
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' The argument is parsed from accessor.param1 and passed as the only positional
            ' argument to the late-bound Fact call.
            Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim action = subject.Fact(param0)
            accessor.result = DoubleType.Result(action)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
<Export(GetType(IElementResolver))> _
Public Class FDistResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Three double arguments are added as Arg1, Arg2 and Arg3. Their insertion order has to match
    ''' the param1, param2 and param3 reads in Execute, because they are passed positionally.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_worksheetfunction_fdist As New action_worksheetfunction_fdist(ResolverActionAttributes.None)
        Dim act_worksheetfunction_fdist_param1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        act_worksheetfunction_fdist.Add(act_worksheetfunction_fdist_param1)
        Dim act_worksheetfunction_fdist_param2 = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        act_worksheetfunction_fdist.Add(act_worksheetfunction_fdist_param2)
        Dim act_worksheetfunction_fdist_param3 = New ElementResolverParameter("Arg3", DoubleType.Id, False)
        act_worksheetfunction_fdist.Add(act_worksheetfunction_fdist_param3)
        Me._actions.Add(act_worksheetfunction_fdist)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FDist"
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

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.fdist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fdist"
        End Get
    End Property

    Public Class action_worksheetfunction_fdist
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' For a script call with three arguments, the first maps to accessor.param1 and is
            ' passed as param0, the second to param1 and the third to param2. Changing the order
            ' of these lines or of the Add calls swaps the arguments FDist receives.
            Dim param0 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            ' The three parsed values go to the worksheet function in the same order, and its
            ' return value becomes a double result.
            Dim action = subject.FDist(param0, param1, param2)
            accessor.result = DoubleType.Result(action)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
<Export(GetType(IElementResolver))> _
Public Class FeatureInstallResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' One read/write action on the application object. The setter and getter paths in Execute
    ''' follow the same pattern as ExtrusionColorType.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_application_featureinstall As New action_application_featureinstall(ResolverActionAttributes.None)
        Me._actions.Add(act_application_featureinstall)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FeatureInstall"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoFeatureInstallType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.featureinstall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "featureinstall"
        End Get
    End Property

    Public Class action_application_featureinstall
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, OfficeMsoFeatureInstallType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As in the other setters, the value is turned into a string with quotes removed
                ' before assignment. The property receives text, and any conversion happens
                ' through late binding.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim subject As Object = accessor.prev.result.Obj
                subject.FeatureInstall = value
                ' Returning the prior application result keeps a chained script step pointed at
                ' the application object after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                Dim action = subject.FeatureInstall
                accessor.result = OfficeMsoFeatureInstallType.Result(action)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
<Export(GetType(IElementResolver))> _
Public Class FetchedRowOverflowResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' A single read-only action on a query table that produces a boolean result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_querytable_fetchedrowoverflow As New action_querytable_fetchedrowoverflow(ResolverActionAttributes.None)
        Me._actions.Add(act_querytable_fetchedrowoverflow)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FetchedRowOverflow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.fetchedrowoverflow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fetchedrowoverflow"
        End Get
    End Property

    Public Class action_querytable_fetchedrowoverflow
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelQueryTableType.Id) Then Return True
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue is never examined here, so Execute always reads FetchedRowOverflow, even
        ''' when the accessor carries a value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            Dim action = subject.FetchedRowOverflow
            accessor.result = BooleanType.Result(action)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
<Export(GetType(IElementResolver))> _
Public Class FieldListSortAscendingResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' One read/write action on a pivot table. Reading gives a boolean result, and assignment keeps
    ''' the chain on the pivot table.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_pivottable_fieldlistsortascending As New action_pivottable_fieldlistsortascending(ResolverActionAttributes.None)
        Me._actions.Add(act_pivottable_fieldlistsortascending)
        
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FieldListSortAscending"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.fieldlistsortascending"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fieldlistsortascending"
        End Get
    End Property

    Public Class action_pivottable_fieldlistsortascending
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotTableType.Id) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the other setters, the value is read as BooleanVal. CStr turns it into
                ' "True" or "False", and UndoubleQuotes then receives that text.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim subject As Object = accessor.prev.result.Obj
                ' The resulting string is assigned through late binding, so the run-time binder
                ' must convert it to the property's type.
                subject.FieldListSortAscending = value
                ' The step's result stays the pivot table, so another step can chain onto the same
                ' object after this assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' The read path wraps the late-bound property value as a boolean result, matching
                ' ResultTypeIds.
                Dim action = subject.FieldListSortAscending
                accessor.result = BooleanType.Result(action)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
