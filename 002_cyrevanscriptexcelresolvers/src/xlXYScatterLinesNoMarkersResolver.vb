''' <summary>
''' Exposes the script name xlXYScatterLinesNoMarkers as a fixed integer constant of the Excel
''' chart-type subject, exported through MEF so it can be discovered as an IElementResolver. The
''' resolver class carries name, key, types and image, and its nested action performs evaluation.
''' CanHandle accepts only a use with no parameters, and Execute wraps 75 in an integer Result and
''' stores it on the accessor. No scope or context is read, so each call yields the same value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlXYScatterLinesNoMarkersResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action, a static constant function; a use with arguments finds no
    ''' action in this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlXYScatterLinesNoMarkers"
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
    ''' Key built from excel, the chart-type subject and the lowercase name; TypeId returns it so
    ''' shared and instance lookups match.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlxyscatterlinesnomarkers"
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
            ' Repeats the resolver's subject and result type ids, so the action describes the same
            ' signature as its owner.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the zero-argument form is handled; xlXYScatterLinesNoMarkers(1) gets False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Stored as Object so IntegerType.Result receives 75 boxed; the resolver, scope and
            ' context arguments are unused.
            Dim defaultValue As Object = 75 'xlXYScatterLinesNoMarkers
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' Puts the one Result on the accessor, marks it resolved and returns it, so both
            ' places hold the same object.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
