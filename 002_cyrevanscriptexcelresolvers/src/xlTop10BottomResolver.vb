' Resolves the parameterless name xlTop10Bottom on a subject typed ExcelXlTopBottomType.Id,
' produced by XlTopBottomResolver, into the integer 0. MEF picks the class up through the
' IElementResolver export. The one action registered in InitializeMetadata checks for zero
' parameters in CanHandle and returns the constant from Execute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlTop10BottomResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' The action is registered with the ByRef attribute; this flag is the only configuration
    ''' passed in.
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
            ' ExcelXlTopBottomType.Id is the subject and IntegerType.Id the result, matching
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New(
            	"noparam", _
            	attributes,
            	ExcelXlTopBottomType.Id, _
            	IntegerType.Id
            )
        End Sub
        
        Public Overrides Function CanHandle( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Boolean
            
            ' Any supplied argument makes this False; a parameterless access makes it True.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' The result is always IntegerType.Result(0), whatever the inputs. Its sibling
            ' xlTop10TopResolver returns 1, so the two names under this subject stay distinct,
            ' although xlTotalsCalculationNoneResolver also yields 0.
            Dim res As Result = IntegerType.Result(0)
            
            ' The accessor receives the Result and the resolved flag, and that same object is what
            ' the method returns.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTop10Bottom"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlTopBottomType.Id
        End Get
    End Property

    ''' <summary>
    ''' Formed from XlTopBottomResolver's Id, a dot, and the lowercase Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltopbottom.xltop10bottom"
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
