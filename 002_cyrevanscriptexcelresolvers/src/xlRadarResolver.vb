''' <summary>
''' Exposes the script name xlRadar as a fixed integer constant belonging to the Excel chart-type
''' subject, exported through MEF for discovery as an IElementResolver. The outer class reports
''' name, key, types and image, and the nested action performs the resolution. CanHandle accepts the
''' name only when written with no parameters, and Execute wraps -4151 in an integer Result and
''' records it on the accessor. No scope or context is consulted, so every evaluation gives the same
''' value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlRadarResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' The resolver has just this one action, a static constant function, so it offers no overload
    ''' taking arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRadar"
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
    ''' Key built from excel, the chart-type subject and the lowercase name; TypeId returns it,
    ''' keeping both lookups in agreement.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlradar"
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
            ' Gives the same subject and result type ids as the resolver's properties, so action
            ' and resolver stay consistent.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Rejects any call carrying arguments, for example xlRadar(0).
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Negative constant stored as Object and passed boxed to IntegerType.Result; resolver,
            ' scope and context are ignored.
            Dim defaultValue As Object = -4151 'xlRadar
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' Stores the Result on the accessor, sets resolved, and returns that same object, so
            ' callers can read either.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
