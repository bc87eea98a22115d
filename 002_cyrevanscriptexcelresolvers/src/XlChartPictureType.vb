' Models a chart picture-type group and two integer constants under it, using the same
' group-then-member chain as the location resolvers. XlChartPictureTypeResolver is offered on an
' ExcelType value and returns a valueless Result typed ExcelXlChartPictureTypeType.Id. xlStack and
' xlStackScale take that id as their subject and yield 2 and 3. Each resolver is exported through
' MEF and adds a single zero-parameter action in InitializeMetadata. Each action resolves by
' writing its Result to the accessor, setting resolved and returning it.
Imports cyrevan.script.common
''' <summary>
''' Exported through MEF under IElementResolver so the group can be discovered alongside its
''' constants.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class XlChartPictureTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' None, not Constant: the action yields a typed group value rather than a number.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlChartPictureType"
        End Get
    End Property

    ''' <summary>
    ''' Matches the SubjectTypeIds of xlStackResolver and xlStackScaleResolver; change them
    ''' together.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlChartPictureTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Parent segment of the member ids, e.g. excel.xlchartpicturetype.xlstack.
            Return "excel.xlchartpicturetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Group-specific image key, unlike the "constant" key the members use.
            Return "xlchartpicturetype"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The arguments mirror SubjectTypeIds and ResultTypeIds above; keep them aligned.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlChartPictureTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only zero-parameter access is accepted; the If passes Has0Params through unchanged.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Only TypeId is set; the Result holds no value and serves as the subject type the two
            ' constants are declared on.
            Dim result As New cyrevan.script.common.Result
            result.TypeId = ExcelXlChartPictureTypeType.Id

            ' Written to the accessor with resolved set, and also returned, so either path sees
            ' the same object.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlStackResolver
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
            Return "xlStack"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the group's result type, so xlStack is offered on the value the group
            ' resolver returns.
            Return ExcelXlChartPictureTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlchartpicturetype.xlstack"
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
            ' The subject and result arguments repeat this resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlChartPictureTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Any use with arguments is refused, because Has0Params is returned as is.
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Fixed integer 2, built fresh per call; xlLocationAsObject yields the same value
            ' under another subject type, so the value alone does not identify the constant.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlStackScaleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(cyrevan.script.common.ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlStackScale"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares the picture-type subject with xlStack, so both members appear on the same
            ' group value.
            Return ExcelXlChartPictureTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The group id plus the lowercased Name, matching the pattern of xlStack's id.
            Return "excel.xlchartpicturetype.xlstackscale"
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
            MyBase.New("noparam", attributes, ExcelXlChartPictureTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Fixed integer 3, independent of scope and context; equal to xlLocationAutomatic's
            ' value in the location group.
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
