''' <summary>
''' Exposes the script name xlXYScatter as a fixed integer constant of the Excel chart-type subject,
''' exported through MEF for discovery as an IElementResolver. The resolver class gives identity and
''' type metadata, while its nested action does the evaluation. CanHandle accepts only a use without
''' parameters, and Execute wraps -4169 in an integer Result and stores it on the accessor. Nothing
''' from scope or context is read, so each call gives the same value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlXYScatterResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one static constant function action, the only way this resolver can be applied.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlXYScatter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlChartTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Key combining excel, the chart-type subject and the lowercase name; TypeId returns it so
    ''' instance and shared lookups agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlxyscatter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam
    Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Uses the resolver's own subject and result type ids, so the action and resolver
            ' describe one signature.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Zero arguments is the only accepted shape; xlXYScatter(1) is refused.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Negative constant held as Object and handed boxed to IntegerType.Result; resolver,
            ' scope and context go unused.
            Dim defaultValue As Object = -4169 'xlXYScatter
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' Stores the Result on the accessor, sets resolved, and returns that same object, so
            ' callers can read either.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
