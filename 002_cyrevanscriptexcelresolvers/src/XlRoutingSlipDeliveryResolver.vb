' A MEF-exported resolver turns a parameterless XlRoutingSlipDelivery on an ExcelType subject into
' a bare Result whose TypeId is ExcelXlRoutingSlipDeliveryType.Id. InitializeMetadata registers
' its only action with no attributes. That action's CanHandle admits only parameterless use, and
' Execute stores the typed result on the accessor and marks it resolved; the result carries a type
' and no value.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class XlRoutingSlipDeliveryResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    ' Subject ExcelType and result ExcelXlRoutingSlipDeliveryType, in that order,
		    ' mirroring SubjectTypeIds and ResultTypeIds below.
		    MyBase.New(
                "noparam",
                attributes,
                ExcelType.Id,
		        ExcelXlRoutingSlipDeliveryType.Id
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
            ' A fresh Result is built on every call with only TypeId set, so no state is shared
            ' between evaluations.
            Dim res = New Result()
            res.TypeId = ExcelXlRoutingSlipDeliveryType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    ' Passes None, unlike the constant resolvers, and the image key below is the type's own
	    ' key rather than "constant".
	    _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "XlRoutingSlipDelivery"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return ExcelXlRoutingSlipDeliveryType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
	    Get
	        ' The id is the lowercase name under the "excel" prefix, with no further segment.
	        Return "excel.xlroutingslipdelivery"
	    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlroutingslipdelivery"
        End Get
    End Property

End Class
