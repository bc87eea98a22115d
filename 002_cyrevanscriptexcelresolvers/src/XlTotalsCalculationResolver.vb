' Resolves a parameterless access on an Excel subject into a value-less Result typed
' ExcelXlTotalsCalculationType.Id. That type is the subject of the nine xlTotalsCalculation
' constant resolvers in this document. MEF discovers the class via the IElementResolver export.
' InitializeMetadata adds the only action, and that action's CanHandle and Execute perform the
' matching and build the marker.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class XlTotalsCalculationResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' One action is registered, with attributes None, unlike the ByRef flag that its constant
    ''' resolvers use.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam As New action_noparam ( _
        	ResolverActionAttributes.None _
        )
        _actions.Add(noparam)
    End Sub
    
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New( ByVal attributes As ResolverActionAttributes)
            ' The subject id comes first (ExcelType.Id) and the result id second, consistent with
            ' the properties further down.
            MyBase.New( _
            	"noparam", _
            	attributes, _
            	ExcelType.Id,
            	ExcelXlTotalsCalculationType.Id
            )
        End Sub
        
        Public Overrides Function CanHandle( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Boolean
            
            ' Returns True only for a zero-parameter access; any argument makes the action
            ' decline.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
        	ByVal resolver As IElementResolver, _
        	ByVal scope As Scope, _
        	ByVal context As ElementContext, _
        	ByVal accessor As ElementAccessor _
        ) As Object
            
            ' The Result has a type id but no value, and the inputs other than accessor play no
            ' part in building it.
            Dim res As New Result()
            res.TypeId = ExcelXlTotalsCalculationType.Id
            
            ' Setting both result and resolved on the accessor is how the outcome is reported,
            ' besides the return value.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlTotalsCalculation"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTotalsCalculationType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Each constant Id under this type is this string, a dot, and the constant's lowercase Name,
    ''' for example "excel.xltotalscalculation.xltotalscalculationsum".
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltotalscalculation"
        End Get
    End Property
    
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xltotalscalculation"
        End Get
    End Property
    
End Class
