''' <summary>
''' Exposes the script name xlStockVOHLC as a fixed integer constant of the Excel chart-type
''' subject, exported through MEF so an IElementResolver container can find it. Metadata lives on
''' the resolver class, and the nested action performs evaluation. CanHandle accepts only the
''' parameterless form, and Execute wraps 91 in an integer Result and places it on the accessor.
''' Since neither scope nor context is read, the result is the same on each call.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class xlStockVOHLCResolver
Inherits AbstractExcelResolver

    ''' <summary>
    ''' The resolver's only action, a static constant function, is added here; nothing accepts
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add( _
            New action_noparam(cyrevan.script.common.ResolverActionAttributes.FunctionConstantStatic) _
        )

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlStockVOHLC"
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
    ''' so lookups by either route agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlcharttype.xlstockvohlc"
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
            ' Uses the subject and result type ids reported by the resolver, so the action
            ' describes the same signature.
            MyBase.New("noparam", attributes, ExcelXlChartTypeType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Rejects any argument list, so xlStockVOHLC(0) is not handled by this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Kept as Object, so IntegerType.Result receives 91 boxed; the resolver, scope and
            ' context inputs are unused.
            Dim defaultValue As Object = 91 'xlStockVOHLC
            Dim result As cyrevan.script.common.Result = cyrevan.script.common.IntegerType.Result(defaultValue)

            ' The single Result is recorded on the accessor, marked resolved and returned, so
            ' callers may read either.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
