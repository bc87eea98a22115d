' Resolves the parameterless name xlTotalsCalculationAverage into the integer 2. It applies to a
' subject of type ExcelXlTotalsCalculationType.Id, produced by XlTotalsCalculationResolver. The
' class is exported as an IElementResolver for MEF. InitializeMetadata registers one action: its
' CanHandle accepts zero parameters, and its Execute returns the constant.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlTotalsCalculationAverageResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' The action is registered with ByRef, like all nine constants under this subject type.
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
            ' ExcelXlTotalsCalculationType.Id is the subject and IntegerType.Id the result,
            ' matching the properties below.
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
            
            ' A zero-parameter access is the only one that passes; any argument yields False.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' The value is IntegerType.Result(2). Among the nine constants of this subject the
            ' values 0 to 7 and 9 each occur once, so 2 belongs only to this name there.
            ' xlNoShapeChangesResolver shares it under another subject.
            Dim res As Result = IntegerType.Result(2)
            
            ' Result and resolved are both set on the accessor, and the stored object is also the
            ' return value.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTotalsCalculationAverage"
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
    ''' "excel.xltotalscalculation" plus "." plus the lowercase Name gives this Id.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltotalscalculation.xltotalscalculationaverage"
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
