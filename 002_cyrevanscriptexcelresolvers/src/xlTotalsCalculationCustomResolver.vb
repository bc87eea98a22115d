' Resolves the parameterless name xlTotalsCalculationCustom into the integer 9. It applies to
' subjects of type ExcelXlTotalsCalculationType.Id from XlTotalsCalculationResolver. MEF loads the
' class through the IElementResolver export. InitializeMetadata adds one action: CanHandle accepts
' only the bare name, and Execute returns the constant.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlTotalsCalculationCustomResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' One action is added, carrying ResolverActionAttributes.ByRef, unchanged from the sibling
    ''' constants.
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
            ' The subject id comes before IntegerType.Id, matching the resolver's SubjectTypeIds
            ' and ResultTypeIds.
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
            
            ' Has0Params decides alone: no arguments gives True, and anything else gives False.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' The value 9 is the largest in this group, whose other members return 0 through 7, so
            ' no other constant of this subject returns 9. A fresh Result is built on each call.
            Dim res As Result = IntegerType.Result(9)
            
            ' The accessor holds the Result, resolved becomes True, and the method returns the
            ' stored object.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTotalsCalculationCustom"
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
    ''' Composed of XlTotalsCalculationResolver's Id, a dot, and the lowercase Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltotalscalculation.xltotalscalculationcustom"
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
