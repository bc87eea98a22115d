' Three MEF-exported resolvers expose fixed integer constants on the ExcelXlRoutingSlipStatusType
' subject: xlNotYetRouted yields 0, xlRoutingInProgress 1 and xlRoutingComplete 2. That subject
' type is what XlRoutingSlipStatusResolver produces from an Excel subject, so the constants are
' reached through it. Each class registers one nested action_noparam marked Constant. The action
' accepts only parameterless use, writes the fixed integer to the accessor, flags it resolved and
' returns it. The classes differ only in name, id and value.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports System.ComponentModel.Composition

''' <summary>
''' Export under IElementResolver makes this resolver discoverable by a MEF container composing that
''' contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNotYetRoutedResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Nested action scoped to this class; the other two resolvers here declare their own copies of
    ''' the same name.
    ''' </summary>
    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    ' Subject id then result id, matching SubjectTypeIds and ResultTypeIds of the outer
		    ' class.
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRoutingSlipStatusType.Id,
                IntegerType.Id
                )
	    End Sub

	    Public overrides Function CanHandle(resolver As IElementResolver,
							        scope As Scope,
                                    context As ElementContext,
                                    accessor As ElementAccessor) As Boolean
            ' Any accessor with parameters is declined by returning False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
	    End function
	        
	    Public overrides Function Execute(resolver As IElementResolver,
                                           scope As Scope,
                                           context As ElementContext,
                                           accessor As ElementAccessor) As Object
            ' Zero is a real value here: the accessor is still marked resolved, so a caller must
            ' use the resolved flag rather than the value to tell success from absence.
            Dim res = IntegerType.Result(0) 
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    ' Constant attribute, consistent with the "constant" image key.
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "xlNotYetRouted"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRoutingSlipStatusType.Id
	    End Get
    End Property


    ''' <summary>
    ''' Extends XlRoutingSlipStatusResolver.Id, "excel.xlroutingslipstatus", with the lowercase
    ''' constant name.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
	    Get
	        Return "excel.xlroutingslipstatus.xlnotyetrouted"
	    End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id so both forms stay identical.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Same pattern as xlNotYetRoutedResolver with value 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRoutingInProgressResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRoutingSlipStatusType.Id,
                IntegerType.Id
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
            ' Fixed value 1; resolver, scope and context are unused.
            Dim res = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "xlRoutingInProgress"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRoutingSlipStatusType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        ' Same status prefix plus the lowercase name.
	        Return "excel.xlroutingslipstatus.xlroutinginprogress"
	    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class

''' <summary>
''' Same pattern again with value 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRoutingCompleteResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
	    Inherits ElementResolverAction
	
	    Public Sub New(attributes As ResolverActionAttributes)
		    MyBase.New(
                "noparam",
                attributes,
                ExcelXlRoutingSlipStatusType.Id,
                IntegerType.Id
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
            ' Fixed value 2, the highest of the three status constants in this file.
            Dim res = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
	    End function
    End Class

    Protected Overrides Sub InitializeMetadata()
	    _actions.Add(New action_noparam(ResolverActionAttributes.Constant))
    End Sub

    Public Overrides ReadOnly Property Name As String
	    Get
	        Return "xlRoutingComplete"
	    End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
	    Get
	        Return IntegerType.Id
	    End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
	    Get
	        Return ExcelXlRoutingSlipStatusType.Id
	    End Get
    End Property


    Public Shared ReadOnly Property Id As String
	    Get
	        ' Same status prefix plus the lowercase name.
	        Return "excel.xlroutingslipstatus.xlroutingcomplete"
	    End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
	    Get
	        Return Id
	    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

End Class
