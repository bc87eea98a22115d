' Provides script resolvers for chart-type names. One resolver maps the name XlChartType on an
' Excel-typed subject to a value typed as ExcelXlChartTypeType. The other resolvers map single
' chart-type names on that subject to fixed integers. Every class carries the MEF Export attribute
' as IElementResolver, so a composition container can discover it without any registration code
' here. Each resolver adds one action_noparam to the inherited _actions list in
' InitializeMetadata, and that action accepts only parameterless access. When it executes, it
' stores a result in the accessor and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves the member name xl3DLine, read on a chart-type value, to the integer -4101. The
''' negative literal passes through IntegerType.Result unchanged, so code consuming these results
''' must not assume chart-type integers are positive.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xl3DLineResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action, flagged Propertyget because the name is read like a property
    ''' with no arguments. Any further action for this resolver would be added to the same inherited
    ''' _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    ''' <summary>
    ''' Member name this resolver answers to, in its mixed-case spelling. The lower-case Id below is
    ''' the type identifier instead, so renaming one does not rename the other.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DLine"
        End Get
    End Property

    ''' <summary>
    ''' Declares an integer result, which matches the IntegerType.Result built in Execute and the
    ''' result id passed to action_noparam's base constructor. If this changes, those two places
    ''' must change with it.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Limits the resolver to subjects typed as ExcelXlChartTypeType, which is the result type id
    ''' of XlChartTypeResolver below. This ties the constant to values that resolver produces.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the identifier can be read without an instance. It nests under excel.xlcharttype,
    ''' the Id of XlChartTypeResolver, with the lower-cased member name appended after a dot.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xl3dline"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance identifier and the class-level identifier cannot
    ''' drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The key "constant" is used by the fixed-value resolvers in this file, while
    ''' XlChartTypeResolver reports its own key, "xlcharttype".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Sole action of this resolver. Its base constructor receives the name noparam, the attributes
    ''' chosen in InitializeMetadata, and then the same subject and result type ids that the outer
    ''' class reports. Those ids must be edited together with SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts the access only when it carries no parameters. A plain read of xl3DLine returns
        ''' True, while a call such as xl3DLine(1) returns False and is not claimed by this action.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Builds the integer without looking at scope, context or resolver, so the value is
        ''' identical on every call. The result is stored in accessor.result before resolved is set
        ''' to True, and the method returns that same object.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim result = IntegerType.Result(-4101)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Same pattern as xl3DLineResolver, but it answers xl3DPieExploded and yields 70. Apart from the
''' class name, only Name, Id and the literal in Execute differ. A new chart-type name can therefore
''' be added by copying a class and changing those places.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xl3DPieExplodedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DPieExploded"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xl3dpieexploded"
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
    ''' This action_noparam is a separate type from the one in xl3DLineResolver. The shared name
    ''' compiles because each is nested in its own resolver, and InitializeMetadata above constructs
    ''' the nested one.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A parameterless read of xl3DPieExploded yields 70. No two resolvers in this file
            ' return the same integer, so a duplicated literal after an edit would make two names
            ' indistinguishable by value.
            Dim result = IntegerType.Result(70)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xl3DPie with -4102. It is one of only two negative results here, alongside xl3DLine's
''' -4101.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xl3DPieResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same registration as the other constant resolvers: one Propertyget action, created per
    ''' resolver instance.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3DPie"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xl3dpie"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Has0Params is the only test, and the scope, context and resolver arguments are ignored.
        ''' The decision is therefore the same wherever the expression appears.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The literal -4102 differs from xl3DLine's -4101 by one, so a transposed digit would
            ' silently swap the two pie and line names.
            Dim result = IntegerType.Result(-4102)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlArea with 1, the smallest positive result in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAreaResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlArea"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlarea"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Any parameter count other than zero makes this return False, including calls with empty
        ''' parentheses if the accessor reports them as having parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Worked case: an accessor for xlArea with no arguments passes CanHandle. Execute then
        ''' sets accessor.result to IntegerType.Result(1), marks it resolved, and returns that same
        ''' result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlAreaStacked100 with 77, one above xlAreaStacked's 76 declared next. Its Id appends 100
''' to the lower-cased name without a separator.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAreaStacked100Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlAreaStacked100"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlareastacked100"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The 100 variant is one higher than its plain stacked counterpart. That pattern also
            ' holds for the bar pair (58 and 59) and the column pair (52 and 53).
            Dim result = IntegerType.Result(77)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlAreaStacked with 76. Classes appear in name order, so this one follows
''' xlAreaStacked100 even though its value is lower.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAreaStackedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlAreaStacked"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlareastacked"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Returns 76 for a parameterless read. The value depends on nothing but this literal.
            Dim result = IntegerType.Result(76)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlBarClustered with 57, one below xlBarStacked (58) and two below xlBarStacked100 (59).
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBarClusteredResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBarClustered"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlbarclustered"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Clustered, stacked and stacked-100 bar names take three consecutive values starting
            ' at 57.
            Dim result = IntegerType.Result(57)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlBarOfPie with 71, next in value to xl3DPieExploded's 70, although the classes are
''' ordered by name rather than by value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBarOfPieResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBarOfPie"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlbarofpie"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The integer is wrapped by IntegerType.Result, so the accessor receives a typed
            ' result rather than a bare number, consistent with ResultTypeIds.
            Dim result = IntegerType.Result(71)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlBarStacked100 with 59, the top of the 57 to 59 bar run.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBarStacked100Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBarStacked100"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlbarstacked100"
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
    ''' The subject id passed here is the result id of XlChartTypeResolver's action. This links the
    ''' constant to values that action produces rather than to the Excel subject itself.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Example: reading xlBarStacked100 with no arguments stores IntegerType.Result(59) in
            ' accessor.result and returns it.
            Dim result = IntegerType.Result(59)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlBarStacked with 58, between xlBarClustered's 57 and xlBarStacked100's 59.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBarStackedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBarStacked"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlbarstacked"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim result = IntegerType.Result(58)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlBubble3DEffect with 87. Only xlConeBarClustered's 102 is larger among the values in
''' this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBubble3DEffectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBubble3DEffect"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlbubble3deffect"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The literal is fixed at 87, unrelated to xlBubble's 15 despite the shared name
            ' prefix, so the two must not be derived from each other.
            Dim result = IntegerType.Result(87)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlBubble with 15, the only value in this file between 1 and 51.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBubbleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlBubble"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlbubble"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim result = IntegerType.Result(15)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Entry point for the chart-type names. It resolves XlChartType on an Excel-typed subject to a
''' typed value that carries no integer, and its result type is the subject type of every constant
''' resolver in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlChartTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers its action with ResolverActionAttributes.None, unlike the constant resolvers here,
    ''' which use Propertyget.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlChartType"
        End Get
    End Property

    ''' <summary>
    ''' The result type ExcelXlChartTypeType is the SubjectTypeIds of every other resolver in this
    ''' file, which chains this resolver to them.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Expects an ExcelType subject rather than a chart-type value, so this is the step that moves
    ''' from the Excel type to the chart-type type.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every other Id in this file begins with this string followed by a dot, so changing it would
    ''' leave the constant ids under a prefix that no longer matches.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Uses its own key instead of "constant", setting this resolver apart from the fixed-value
    ''' ones.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcharttype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The type ids run the opposite way to the constants: ExcelType as subject,
            ' ExcelXlChartTypeType as result, mirroring SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlChartTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Builds a Result whose only field set here is TypeId. With no value attached, it acts as
        ''' a typed subject for the constant resolvers rather than as data.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim result As New Result
            ' Without this TypeId, the result would not carry the chart-type type that the
            ' constant resolvers list as their subject.
            result.TypeId = ExcelXlChartTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlColumnClustered with 51. It is followed by xlColumnStacked (52) and xlColumnStacked100
''' (53), so the three column names take consecutive values.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnClusteredResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColumnClustered"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlcolumnclustered"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The value 51 is the lowest of the column run. Editing it without shifting 52 and 53
            ' would break the consecutive pattern described above.
            Dim result = IntegerType.Result(51)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlColumnStacked100 with 53, the top of the 51 to 53 column run.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnStacked100Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColumnStacked100"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlcolumnstacked100"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Example: a parameterless read yields IntegerType.Result(53). With arguments present,
            ' CanHandle returns False and this method is not reached through this action.
            Dim result = IntegerType.Result(53)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlColumnStacked with 52, between the clustered and stacked-100 column values.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColumnStackedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColumnStacked"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlcolumnstacked"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' As in the other constant resolvers, resolved is set only after result is assigned,
            ' so a resolved accessor always holds this value.
            Dim result = IntegerType.Result(52)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class

''' <summary>
''' Answers xlConeBarClustered with 102, the largest integer produced in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlConeBarClusteredResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Propertyget)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlConeBarClustered"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcharttype.xlconebarclustered"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only a parameterless access is accepted. For example, xlConeBarClustered returns True,
        ''' while xlConeBarClustered(0) returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' A parameterless read stores IntegerType.Result(102) in the accessor, marks it
            ' resolved, and returns the same object.
            Dim result = IntegerType.Result(102)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

End Class
