' Exposes a chart's GetChartElement call to scripts as an exportable resolver whose subject is an
' Excel chart object. InitializeMetadata registers one action with five Integer parameter
' descriptors, and the properties give the engine the name, chart subject type, Empty result type
' and identifiers. When the engine finds, through CanHandle, that the previous element produced a
' chart, Execute parses all five accessor parameters, invokes the method by late binding for its
' effect and marks the accessor resolved with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetChartElementResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_chart_getchartelement(ResolverActionAttributes.None)
        ' The five parameters are registered in the order x, y, ElementID, Arg1, Arg2, and Execute
        ' passes param1 through param5 positionally in that same order.
        a.Add(New ElementResolverParameter("x", cyrevan.script.common.IntegerType.Id, False))
        a.Add(New ElementResolverParameter("y", cyrevan.script.common.IntegerType.Id, False))
        a.Add(New ElementResolverParameter("ElementID", cyrevan.script.common.IntegerType.Id, False))
        a.Add(New ElementResolverParameter("Arg1", cyrevan.script.common.IntegerType.Id, False))
        a.Add(New ElementResolverParameter("Arg2", cyrevan.script.common.IntegerType.Id, False))
        _actions.Add(a)
    End Sub
		
    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetChartElement"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property
    ''' <summary>
    ''' Empty result type: the call is made for its effect and yields nothing a later element can
    ''' use as a value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property
    Public Overloads Shared ReadOnly Property Id As String 
        Get
            Return "excel.getchartelement"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return GetChartElementResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getchartelement"
        End Get
    End Property
	
    Public Class action_chart_getchartelement
        Inherits ElementResolverAction
		
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart",attributes, ExcelChartType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub
		
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,  ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
				
            ' Any accessor whose previous result is tagged as a chart is accepted, whatever number
            ' of arguments it carries.
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If

            Return False
        End Function
		
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object
					
            ' Unlike resolvers that branch on parameter count, this one parses all five parameters
            ' unconditionally before making the call.
            Dim lo As Object = accessor.prev.result.Obj
            Dim param1 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim param3 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim param4 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim param5 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param5)
							
            ' Late-bound call; any value it returns is discarded, and a chart object without this
            ' member fails here at run time.
            lo.GetChartElement(param1, param2, param3, param4, param5)
            ' A valueless Empty result still gives the accessor a result of the declared type, so
            ' resolution completes normally.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
