' Resolves the parameterless name xlTotalsCalculationSum into the integer 1. It applies to
' subjects typed ExcelXlTotalsCalculationType.Id, which XlTotalsCalculationResolver yields. The
' IElementResolver export lets MEF load the class. The single action added by InitializeMetadata
' accepts zero parameters in CanHandle and returns the constant from Execute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlTotalsCalculationSumResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' One action is registered, with attributes ByRef, matching its sibling constants.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam ( _
            	ResolverActionAttributes.ByRef _
            )
        _actions.Add(noparam)
    End Sub
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New( ByVal attributes As ResolverActionAttributes)
            ' The subject id ExcelXlTotalsCalculationType.Id comes before IntegerType.Id, the pair
            ' the properties below expose.
            MyBase.New(
            	"noparam", _
            	attributes,
            	ExcelXlTotalsCalculationType.Id, _
            	IntegerType.Id
            )
        End Sub
        
        Public Overrides Function CanHandle( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Boolean
            
            ' Only an access without parameters is handled; with one argument this gives False.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' The result is IntegerType.Result(1), unique within this subject's group but also the
            ' value of xlTop10TopResolver elsewhere. A new Result is built on every call.
            Dim res As Result = IntegerType.Result(1)
            
            ' The Result goes onto the accessor with resolved True, and that instance is returned
            ' to the caller.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTotalsCalculationSum"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTotalsCalculationType.Id
        End Get
    End Property

    ''' <summary>
    ''' The Id is XlTotalsCalculationResolver's Id, a dot, and the lowercase Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltotalscalculation.xltotalscalculationsum"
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
    
End Class
