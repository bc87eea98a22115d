' A MEF-exported resolver turns a parameterless XlRoutingSlipStatus on an ExcelType subject into a
' bare Result typed ExcelXlRoutingSlipStatusType. That type is the subject of the xlNotYetRouted,
' xlRoutingInProgress and xlRoutingComplete constants, so resolving this first opens the way to
' them. Its single action is registered with no attributes, and it resolves only parameterless
' use.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class XlRoutingSlipStatusResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    ' The result id given here is the same id the status constants use as their subject,
		    ' which links the two levels; changing it would cut them off.
		    MyBase.New(
                "noparam",
                attributes,
                ExcelType.Id,
		        ExcelXlRoutingSlipStatusType.Id
                )
	    End Sub
	
	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    Public overrides Function Execute(resolver As IElementResolver, 
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' A new value-less Result per call carries only the type id.
            Dim res = New Result()
            res.TypeId = ExcelXlRoutingSlipStatusType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    ' Passes None because this yields a type rather than a constant.
	    _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "XlRoutingSlipStatus"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return ExcelXlRoutingSlipStatusType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
	    Get
	        ' This id is the prefix that each status constant's id extends.
	        Return "excel.xlroutingslipstatus"
	    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlroutingslipstatus"
        End Get
    End Property

End Class
