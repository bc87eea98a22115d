Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export is what makes this resolver discoverable as an IElementResolver. Without the
''' attribute the class still compiles, but it never takes part in composition.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlIconSetResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each resolver in this file declares its own nested action_noparam, so the repeated names
    ''' stay scoped to their class and never collide.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        ''' <summary>
        ''' Builds the only action this resolver owns. The constructor fixes just the action name
        ''' and the two type ids; the attributes come from InitializeMetadata, which passes NONE.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last two ids are the subject type and the result type. They mirror
            ' SubjectTypeIds (ExcelType.Id) and ResultTypeIds (ExcelXlIconSetType.Id) below,
            ' so keep both places in step.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlIconSetType.Id)
        End Sub

        ''' <summary>
        ''' The test reads nothing but the accessor. The resolver, scope and context arguments fit
        ''' the ElementResolverAction signature and are never consulted, so where the call appears
        ''' in a script has no effect on the answer.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action only takes the call form with no parameters. A call that passes any
            ' argument is not claimed here.
            If accessor.Has0Params Then
                ' Zero parameters is the sole condition for claiming the call.
                Return True
            End If
            ' Reached whenever Has0Params is False, for example a call that supplies a single
            ' argument.
            Return False
        End Function

        ''' <summary>
        ''' Execute does not check Has0Params again, so it relies on CanHandle having accepted the
        ''' accessor first. It also ignores scope and context, so every call produces an equivalent
        ''' untyped-value result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The result carries no value of its own, only a type. Its TypeId equals the
            ' SubjectTypeIds of every icon-set style resolver in this file, which is what lets
            ' a script go on from here to a style such as xl3Arrows.
            Dim r As Result = New Result()
            ' Only TypeId is assigned and no value is set, so whatever follows this step can work
            ' only from the type id ExcelXlIconSetType.Id.
            r.TypeId = ExcelXlIconSetType.Id

            ' The result is stored on the accessor before resolved is set, and the stored
            ' value is what gets returned. This keeps the return value and accessor.result the
            ' same object.
            accessor.result = r
            ' Flagging the accessor after the result is in place means that any reader who sees
            ' resolved as True also finds result filled in.
            accessor.resolved = True
            ' Returning accessor.result rather than r yields the same object here, because nothing
            ' runs between the assignment and the return.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Fills the action list of this resolver; after it runs, the list holds exactly one entry, the
    ''' NONE-attributed no-parameter action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' Typed as the base ElementResolverAction, so the same variable could hold any action
        ' subclass before it is added.
        Dim a As ElementResolverAction

        ' Registered with NONE, unlike the style constants below, which all use PUBLIC. This
        ' is the only action, so the no-parameter form is the only way to reach this resolver.
        a = New action_noparam(ResolverActionAttributes.NONE)
        ' _actions is the list kept by the base class. An action that is built but never added
        ' here is never offered, so a new call form needs both its own action class and its own
        ' Add call.
        _actions.Add(a)
    End Sub

    ''' <summary>
    ''' Id is "excel." plus this Name lower-cased, so XlIconSet becomes excel.xliconset, the same
    ''' rule the style classes apply one level deeper.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            ' Name keeps its mixed case, while Id below is all lower case.
            Return "XlIconSet"
        End Get
    End Property

    ''' <summary>
    ''' Must agree with the result id passed to action_noparam's base constructor and with the
    ''' TypeId that Execute writes onto its Result; all three are ExcelXlIconSetType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    ''' <summary>
    ''' The subject is the general Excel type, so this entry hangs directly off ExcelType rather
    ''' than off another resolver's result.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id is readable without an instance, and TypeId forwards to it. The style
    ''' classes write this prefix as literal text rather than reading this property, so a change
    ''' here does not flow into them.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' This id is the prefix of every style Id in this file; for example
            ' "excel.xliconset" + ".xl3arrows". Renaming it without renaming them breaks that
            ' pattern.
            Return "excel.xliconset"
        End Get
    End Property

    ''' <summary>
    ''' TypeId is the instance view of the shared Id and returns the identical string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The key equals Name lower-cased, XlIconSet becoming xliconset.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The image key differs from the "constant" key shared by all the style resolvers.
            Return "xliconset"
        End Get
    End Property
End Class

''' <summary>
''' Every style resolver below follows one pattern. It hangs off the icon-set type, takes no
''' parameters, and yields one fixed integer code.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xl3ArrowsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This nested action_noparam is a different class from XlIconSetResolver.action_noparam.
    ''' Inside this resolver the unqualified name resolves to this nested class, which is the one
    ''' InitializeMetadata builds.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the icon-set type and the result is an integer. This matches
            ' SubjectTypeIds and ResultTypeIds of this class.
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the argument count is tested; the resolver, scope and context arguments take no
        ''' part in the decision.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Like the parent entry, a style constant accepts no arguments, so anything passed
            ' to it leaves the call unhandled by this action.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute performs no checks of its own and trusts CanHandle. The integer is built by
        ''' IntegerType.Result, so the returned Result matches IntegerType.Id as declared in
        ''' ResultTypeIds.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code returned for xl3Arrows is 1. Codes are fixed per style and are distinct
            ' across all resolvers in this file, so no two styles may share a value.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r
            ' Same order as the parent entry: result first, then resolved, then the stored value
            ' is returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC here, NONE on the XlIconSet entry. Every style constant in this file uses
        ' PUBLIC.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        ' One action is added, so this resolver answers only the no-parameter form on the icon-set
        ' type.
        _actions.Add(a)
    End Sub

    ''' <summary>
    ''' Name xl3Arrows lower-cases to xl3arrows, the final segment of Id below.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3Arrows"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Equal to the ResultTypeIds of XlIconSetResolver, ExcelXlIconSetType.Id; that match is the
    ''' chaining described at XlIconSetResolver.Execute, and changing either side alone breaks it.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is the parent prefix "excel.xliconset" plus the lower-cased Name. The other
            ' style resolvers use the same pattern.
            Return "excel.xliconset.xl3arrows"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id, so the instance and the shared value cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' All style resolvers share the "constant" image key rather than one per style.
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl3FlagsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Its own nested action class, separate from the action_noparam classes of the other
    ''' resolvers; the constructor call in InitializeMetadata below resolves to this one.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelXlIconSetType.Id and result IntegerType.Id, the same pair that
            ' SubjectTypeIds and ResultTypeIds return further down.
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only an accessor with zero parameters; the other three arguments play no part in
        ''' the test.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a no-argument xl3Flags on an icon-set value passes CanHandle, and this
        ''' method stores IntegerType.Result(3) on the accessor, marks it resolved and returns that
        ''' same stored Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl3Flags is 3.
            Dim r As Result = IntegerType.Result(3)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, matching every other style constant in this file.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3Flags"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The lower-cased Name xl3flags placed after the excel.xliconset prefix.
            Return "excel.xliconset.xl3flags"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The shared "constant" key, identical across all sixteen style resolvers.
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl3SignsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Nested per class like its siblings; this one is the action built in
    ''' xl3SignsResolver.InitializeMetadata.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' An accessor carrying any parameter is refused, so xl3Signs cannot be reached with
        ''' arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not recheck Has0Params and depends on CanHandle having accepted the
        ''' accessor; it then always yields 6, whatever the scope or context.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl3Signs is 6.
            Dim r As Result = IntegerType.Result(6)
            accessor.result = r
            ' Set after result, so a resolved accessor never lacks its integer.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC; the NONE attribute appears only on the XlIconSet entry.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3Signs"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl3Signs lower-cased gives xl3signs, the last segment here.
            Return "excel.xliconset.xl3signs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl3Symbols2Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Separate nested class for the xl3Symbols2 entry; its name repeats across the file but is
    ''' scoped to this resolver.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter rule as every other style resolver in this file.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The class comes before xl3SymbolsResolver in the file yet carries the larger code, so
        ''' file order is no guide to code order when picking a value for a new style.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl3Symbols2 is 8. Note that it is one above xl3Symbols (7), so the
            ' codes do not follow the order of the names.
            Dim r As Result = IntegerType.Result(8)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' A single PUBLIC action, the only route into this resolver.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Differs from xl3Symbols only by the trailing 2, and both Name and Id keep that
            ' digit.
            Return "xl3Symbols2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Apart from the final 2 this Id is identical to the xl3Symbols Id, so that digit
            ' alone keeps the two entries apart.
            Return "excel.xliconset.xl3symbols2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl3SymbolsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl3Symbols, scoped to this class.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Refuses any call that passes arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a no-argument xl3Symbols yields IntegerType.Result(7). With xl3Symbols2 at
        ''' 8, the two codes are adjacent but in reverse of the file order.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl3Symbols is 7, one below xl3Symbols2.
            Dim r As Result = IntegerType.Result(7)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC like the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3Symbols"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This Id is a leading part of the xl3Symbols2 Id; the two strings differ only in that
            ' final character.
            Return "excel.xliconset.xl3symbols"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl3TrafficLights1Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl3TrafficLights1.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters required; context and scope are ignored.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Code 4. The two xl3 traffic-light styles take the adjacent values 4 and 5, the 1 variant
        ''' holding the lower one.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl3TrafficLights1 is 4.
            Dim r As Result = IntegerType.Result(4)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3TrafficLights1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl3TrafficLights1 lower-cased is xl3trafficlights1; the trailing digit keeps this Id
            ' apart from the 2 variant.
            Return "excel.xliconset.xl3trafficlights1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl3TrafficLights2Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl3TrafficLights2.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same argument-count test as its siblings.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a no-argument xl3TrafficLights2 returns IntegerType.Result(5), one above
        ''' the 4 given by the 1 variant.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl3TrafficLights2 is 5.
            Dim r As Result = IntegerType.Result(5)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3TrafficLights2"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Ends in 2, mirroring the Name, so the two traffic-light Ids differ only in their
            ' final digit.
            Return "excel.xliconset.xl3trafficlights2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl4ArrowsGrayResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl4ArrowsGray.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any argument makes this return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Like every style here, the code is fixed and does not depend on the resolver, scope or
        ''' context passed in.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl4ArrowsGray is 10, one above xl4Arrows (9).
            Dim r As Result = IntegerType.Result(10)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Gray is part of the Name, so xl4ArrowsGray and xl4Arrows are separate entries on the
            ' same subject type.
            Return "xl4ArrowsGray"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl4ArrowsGray lower-cased gives xl4arrowsgray; the Id therefore starts with the
            ' whole xl4Arrows Id and adds gray.
            Return "excel.xliconset.xl4arrowsgray"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl4ArrowsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl4Arrows.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a no-argument xl4Arrows stores IntegerType.Result(9) and returns it, one
        ''' below the 10 of the gray variant.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl4Arrows is 9.
            Dim r As Result = IntegerType.Result(9)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl4Arrows"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl4Arrows lower-cased is xl4arrows, appended to the excel.xliconset prefix.
            Return "excel.xliconset.xl4arrows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl4CRVResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl4CRV.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Calls that pass arguments are not claimed.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Nothing but the constant 12 shapes the result; scope and context are unused.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl4CRV is 12, one above xl4RedToBlack (11), so alphabetical order
            ' does not give code order.
            Dim r As Result = IntegerType.Result(12)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl4CRV"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl4CRV lower-cases completely to xl4crv, dropping all three capitals.
            Return "excel.xliconset.xl4crv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl4RedToBlackResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl4RedToBlack.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter form only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a no-argument xl4RedToBlack yields IntegerType.Result(11), one below
        ''' xl4CRV's 12 although its name sorts after it.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl4RedToBlack is 11.
            Dim r As Result = IntegerType.Result(11)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl4RedToBlack"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl4RedToBlack lower-cased becomes xl4redtoblack, so the mixed case in the Name is
            ' lost in the Id.
            Return "excel.xliconset.xl4redtoblack"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl4TrafficLightsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl4TrafficLights.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters required.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a no-argument xl4TrafficLights returns IntegerType.Result(13); unlike the
        ''' xl3 traffic lights, this Name carries no digit suffix.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl4TrafficLights is 13.
            Dim r As Result = IntegerType.Result(13)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl4TrafficLights"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl4TrafficLights lower-cased gives xl4trafficlights.
            Return "excel.xliconset.xl4trafficlights"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl5ArrowsGrayResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl5ArrowsGray.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Refuses calls with arguments.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The xl5 arrow pair repeats the xl4 layout, with the gray variant one above the plain
        ''' one; here the values are 15 and 14.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl5ArrowsGray is 15, one above xl5Arrows (14).
            Dim r As Result = IntegerType.Result(15)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl5ArrowsGray"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl5ArrowsGray lower-cased gives xl5arrowsgray, which extends the xl5Arrows Id by
            ' gray.
            Return "excel.xliconset.xl5arrowsgray"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl5ArrowsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl5Arrows.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero-parameter form only.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Worked case: a no-argument xl5Arrows stores IntegerType.Result(14), marks the accessor
        ''' resolved and returns the stored Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl5Arrows is 14.
            Dim r As Result = IntegerType.Result(14)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl5Arrows"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl5Arrows lower-cased is xl5arrows.
            Return "excel.xliconset.xl5arrows"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl5CRVResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl5CRV.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any argument leaves the call unclaimed.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' The constant 16 sits between xl5ArrowsGray at 15 and xl5Quarters at 17.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl5CRV is 16.
            Dim r As Result = IntegerType.Result(16)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl5CRV"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl5CRV lower-cased becomes xl5crv, the same pattern as xl4crv with a different
            ' leading digit.
            Return "excel.xliconset.xl5crv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
End Class

<Export(GetType(IElementResolver))> _
Public Class xl5QuartersResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The nested action for xl5Quarters.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters required.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' A new style needs a code that none of the sixteen styles in this file already return,
        ''' and a check must span all of them, since file order does not follow code order.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The code for xl5Quarters is 17, the highest value returned in this file.
            Dim r As Result = IntegerType.Result(17)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim a As ElementResolverAction

        ' PUBLIC, the same as the other style constants.
        a = New action_noparam(ResolverActionAttributes.PUBLIC)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl5Quarters"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' xl5Quarters lower-cased gives xl5quarters, after the excel.xliconset prefix.
            Return "excel.xliconset.xl5quarters"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The same "constant" key as every other style resolver; only XlIconSetResolver uses a
            ' key of its own.
            Return "constant"
        End Get
    End Property
End Class
