''' <summary>
''' Exposes the script name xlStockVHLC as a fixed integer constant of the Excel chart-type subject,
''' exported through MEF so it appears among IElementResolver parts. The resolver class reports its
''' name, key, types and image, while the nested action does the resolution. CanHandle accepts only
''' a parameterless use, and Execute wraps 90 in an integer Result and stores it on the accessor. It
''' reads nothing from scope or context, so every call returns the same value.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlStockVHLCResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers a single static constant function action, which is the only way this resolver can
    ''' be applied.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlStockVHLC"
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
    ''' instance and shared lookups match.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlstockvhlc"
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
            ' Repeats the resolver's subject and result type ids so the action signature matches
            ' the resolver that owns it.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' No-argument use is the only case accepted; xlStockVHLC(2) gets False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Stored as Object so IntegerType.Result gets 90 boxed; resolver, scope and context
            ' play no part.
            Dim defaultValue As Object = 90 'xlStockVHLC
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' Puts the Result on the accessor, flags it resolved, then returns the same object, so
            ' both hold the value.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
