' Exposes a pivot table's GetData call to scripts as an exportable resolver whose subject is an
' Excel pivot-table object. InitializeMetadata registers one action with a single String
' parameter, and the properties give the engine the name, pivot-table subject type, Double result
' type and identifiers. CanHandle admits accessors whose previous result is a pivot table, and
' Execute parses the argument, calls the method by late binding and stores a Double-wrapped result
' on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GetDataResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_pivottable_getdata(ResolverActionAttributes.None)
        ' The single String parameter is read back in Execute as param1.
        a.Add(New ElementResolverParameter("Name", cyrevan.script.common.StringType.Id, False))
        _actions.Add(a)
    End Sub
		
    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetData"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property
    Public Overloads Shared ReadOnly Property Id As String 
        Get
            Return "excel.getdata"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return GetDataResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getdata"
        End Get
    End Property
	
    Public Class action_pivottable_getdata
        Inherits ElementResolverAction
		
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable",attributes, ExcelPivotTableType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub
		
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,  ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
				
            ' Acceptance depends only on the previous result's type tag; the argument is not
            ' examined here.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function
		
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim lo As Object = accessor.prev.result.Obj
            Dim param1 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param1)
							
            ' The member is resolved by name on the runtime pivot-table object, so a missing
            ' member fails only when this line executes.
            Dim result As Object = lo.GetData(param1)
            ' The returned value is wrapped as a Double result, matching ResultTypeIds, and the
            ' accessor is marked resolved.
            accessor.result = cyrevan.script.common.DoubleType.Result(result)
            accessor.resolved = True
					
            Return accessor.result
        End Function
    End Class
End Class
