''' <summary>
''' Exposes the script name xlSurface as a fixed integer constant in the Excel chart-type subject,
''' exported through MEF for discovery as an IElementResolver. The resolver class describes name,
''' key, types and image, and the nested action does the evaluation. CanHandle accepts only a
''' reference with no parameters, and Execute wraps 83 in an integer Result and stores it on the
''' accessor. No scope or context is read, so every call returns the same value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlSurfaceResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one static constant function action, so this resolver has no form that takes
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSurface"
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
    ''' Key made of excel, the chart-type subject and the lowercase name; TypeId returns it so
    ''' shared and instance lookups agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlsurface"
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
            ' Passes the resolver's own subject and result type ids, keeping action and resolver
            ' signatures the same.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the zero-argument use is accepted; xlSurface(1) falls through to False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Declared as Object so IntegerType.Result gets 83 boxed; resolver, scope and context
            ' are not consulted.
            Dim defaultValue As Object = 83 'xlSurface
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' The Result is stored on the accessor, marked resolved, and the same object returned,
            ' so either can be read.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
