''' <summary>
''' Exposes the script name xlXYScatterLines as a fixed integer constant of the Excel chart-type
''' subject, exported through MEF so an IElementResolver container can pick it up. Metadata sits on
''' the resolver class, and the nested action decides applicability and produces the value.
''' CanHandle accepts only the parameterless form, and Execute wraps 74 in an integer Result and
''' records it on the accessor. Scope and context are not read, so every call returns the same
''' value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlXYScatterLinesResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds this resolver's sole action, a static constant function, so there is no variant taking
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlXYScatterLines"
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
    ''' Lowercase key of excel, chart-type subject and constant name; TypeId returns the same text
    ''' so both access paths agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlxyscatterlines"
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
            ' Same subject and result type ids as the resolver reports, keeping the action and
            ' resolver signatures matched.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Any argument list is rejected; xlXYScatterLines(2) returns False here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Boxed through Object into IntegerType.Result as 74; resolver, scope and context are
            ' never consulted.
            Dim defaultValue As Object = 74 'xlXYScatterLines
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' The Result is stored on the accessor, flagged resolved and returned, so callers can
            ' read it either way.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
