' Models a chart-location group and its three integer constants for the script engine.
' XlChartLocationResolver is offered on an ExcelType value and, taking no parameters, returns a
' Result that carries only the type id ExcelXlChartLocationType.Id. xlLocationAsNewSheet,
' xlLocationAsObject and xlLocationAutomatic each declare that same id as their subject, so they
' chain off the group value and yield 1, 2 and 3. Each resolver is exported through MEF and
' registers a single zero-parameter action in InitializeMetadata. Each action resolves by storing
' its Result on the accessor, setting resolved and returning that Result.
Imports cyrevan.script.common
''' <summary>
''' MEF Export makes the group resolver discoverable under the IElementResolver contract alongside
''' its constants.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlChartLocationResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' None rather than Constant: this action returns a typed group value, not a number, and
    ''' ImageKeys uses the group key instead of "constant".
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlChartLocation"
        End Get
    End Property

    ''' <summary>
    ''' Matches the SubjectTypeIds of the three constant resolvers below, which ties the group to
    ''' its members, so change them together.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlChartLocationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is ExcelType.Id, so the group is offered on an ExcelType value rather than
            ' on another group.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Member ids extend this string with a dot and the member's lowercased Name, e.g.
            ' excel.xlchartlocation.xllocationasnewsheet.
            Return "excel.xlchartlocation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlchartlocation"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result arguments repeat SubjectTypeIds and ResultTypeIds above; keep
            ' the pairs aligned.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlChartLocationType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only an access with zero parameters; the If simply passes Has0Params
            ' through.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' No value is set on this Result; it supplies only the type id that the constant
            ' resolvers list as their subject.
            Dim result As New cyrevan.script.common.Result
            result.TypeId = ExcelXlChartLocationType.Id

            ' Stored on the accessor with resolved set and also returned, so the caller can take
            ' the result from either.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlLocationAsNewSheetResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Constant flag, matching ImageKeys "constant"; this is the only action the class adds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLocationAsNewSheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the group's result type, so this constant hangs off the value
            ' XlChartLocationResolver returns, not off ExcelType directly.
            Return ExcelXlChartLocationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartlocation.xllocationasnewsheet"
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
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject and result arguments mirror this resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlChartLocationType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Refuses any use with arguments, since Has0Params is returned as is.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Fixed integer 1, built fresh on each call and independent of scope and context; the
            ' three location constants yield 1, 2 and 3 in declaration order.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlLocationAsObjectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLocationAsObject"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartLocationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Same dotted pattern: the group id excel.xlchartlocation plus the lowercased Name.
            Return "excel.xlchartlocation.xllocationasobject"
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
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartLocationType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Yields 2, the same integer xlStackResolver yields in the picture-type group, so the
            ' two cannot be told apart by value alone.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlLocationAutomaticResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLocationAutomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlChartLocationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartlocation.xllocationautomatic"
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
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlChartLocationType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Yields 3, equal to xlStackScaleResolver's value; the location constants differ from
            ' each other only in Name, Id and this integer.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = result
            ' Setting resolved together with result is the same hand-off that every action in this
            ' file performs.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
