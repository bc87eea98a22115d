''' <summary>
''' Exposes the script name xlSurfaceTopView as a fixed integer constant of the Excel chart-type
''' subject, exported through MEF so it can be discovered as an IElementResolver. The resolver class
''' holds metadata, and its nested action decides applicability and produces the value. CanHandle
''' accepts only a use without parameters, and Execute wraps 85 in an integer Result and records it
''' on the accessor. Scope and context are never read, so each call returns the same value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlSurfaceTopViewResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the sole action, a static constant function, so any use with arguments finds no action
    ''' in this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSurfaceTopView"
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
    ''' Lowercase key of excel, chart-type subject and constant name; TypeId returns it so both
    ''' access paths yield one key.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlsurfacetopview"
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
            ' Same subject and result type ids as the resolver's properties, so action and
            ' resolver advertise one signature.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Any arguments make this return False, for example xlSurfaceTopView(2).
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Held as Object and passed boxed to IntegerType.Result as 85; resolver, scope and
            ' context are left unused.
            Dim defaultValue As Object = 85 'xlSurfaceTopView
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' Stores the Result on the accessor, sets resolved, and returns the same object so
            ' callers can use either.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
