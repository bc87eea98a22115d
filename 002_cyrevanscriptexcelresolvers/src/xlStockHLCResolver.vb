''' <summary>
''' Exposes the script name xlStockHLC as a fixed integer constant of the Excel chart-type subject,
''' exported through MEF so the IElementResolver container can pick it up. The resolver class holds
''' only metadata; the nested action decides applicability and produces the value. CanHandle accepts
''' only a parameterless reference, and Execute wraps 88 in an integer Result and places it on the
''' accessor. Scope and context are not read, so the value is identical on every call.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlStockHLCResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action, a static constant function; with no other action, argument-bearing
    ''' uses find nothing here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlStockHLC"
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
    ''' Lowercase key joining excel, the chart-type subject and the name; TypeId returns it so
    ''' shared and instance access match.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlstockhlc"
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
            ' Subject and result type ids repeat those of the resolver, so the action advertises
            ' the same signature as its owner.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the zero-argument form is handled; xlStockHLC(3) returns False here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Declared as Object, so IntegerType.Result receives 88 boxed; no input from resolver,
            ' scope or context is used.
            Dim defaultValue As Object = 88 'xlStockHLC
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' The one Result goes onto the accessor, the accessor is marked resolved, and the same
            ' object is returned.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
