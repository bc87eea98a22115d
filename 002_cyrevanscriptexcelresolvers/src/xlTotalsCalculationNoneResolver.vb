' Resolves the parameterless name xlTotalsCalculationNone into the integer 0. It applies to
' subjects of type ExcelXlTotalsCalculationType.Id, which XlTotalsCalculationResolver produces.
' Exported as an IElementResolver, the class is found by MEF. InitializeMetadata registers one
' action, whose CanHandle requires zero parameters and whose Execute returns the constant.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlTotalsCalculationNoneResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' There is exactly one action, flagged ByRef, as in the other constants of this subject.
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
            ' The subject is ExcelXlTotalsCalculationType.Id and the result is IntegerType.Id,
            ' matching the properties further down.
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
            
            ' True when there are no parameters and False otherwise, for instance with one
            ' argument.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' The result is IntegerType.Result(0). This is the lowest value in its group, and
            ' xlTop10BottomResolver also yields it under a different subject. Each call builds a
            ' fresh Result.
            Dim res As Result = IntegerType.Result(0)
            
            ' The Result is written onto the accessor with resolved True, and the same object is
            ' returned.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTotalsCalculationNone"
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
    ''' The Id is XlTotalsCalculationResolver's Id followed by "." and the lowercase Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltotalscalculation.xltotalscalculationnone"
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
