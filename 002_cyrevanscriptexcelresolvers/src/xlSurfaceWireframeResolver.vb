''' <summary>
''' Exposes the script name xlSurfaceWireframe as a fixed integer constant of the Excel chart-type
''' subject, exported through MEF so it is found among IElementResolver parts. The resolver class
''' supplies identity and typing metadata, and the nested action does the resolution. CanHandle
''' accepts only a parameterless reference, and Execute wraps 84 in an integer Result and places it
''' on the accessor. Because scope and context are not read, the value is identical on each call.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlSurfaceWireframeResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the resolver's only action, a static constant function, so no argument-taking form
    ''' exists here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSurfaceWireframe"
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
    ''' Lowercase key of excel, chart-type subject and name; TypeId returns this string so both
    ''' lookups give the same key.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlsurfacewireframe"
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
            ' Gives the same subject and result type ids as the resolver reports, so action and
            ' resolver stay aligned.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Declines any call with arguments, so xlSurfaceWireframe(3) is not handled.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Typed as Object, so IntegerType.Result gets 84 boxed; resolver, scope and context do
            ' not affect the outcome.
            Dim defaultValue As Object = 84 'xlSurfaceWireframe
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' The Result is recorded on the accessor, marked resolved and returned as the same
            ' object for callers.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
