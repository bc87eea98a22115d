' Resolves the parameterless name xlTop10Top into the integer 1. It applies to a subject typed
' ExcelXlTopBottomType.Id, which XlTopBottomResolver produces. Export as IElementResolver lets MEF
' find the class. InitializeMetadata adds a single action, whose CanHandle requires zero
' parameters and whose Execute returns the fixed value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlTop10TopResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Only this one action exists for the name, and it carries the ByRef attribute.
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
            ' The subject id precedes the result id (IntegerType.Id), the same ordering every
            ' resolver here uses.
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
            
            ' True only when the accessor has no parameters; for example, one argument leads to
            ' False.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' Each call returns a new Result from IntegerType.Result(1), so the value is fixed. It
            ' differs from xlTop10BottomResolver's 0 under the same subject, but
            ' xlTotalsCalculationSumResolver also yields 1.
            Dim res As Result = IntegerType.Result(1)
            
            ' The Result is stored on the accessor and resolved set to True, and then that
            ' instance is returned.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTop10Top"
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
    ''' The string equals XlTopBottomResolver's Id, then ".", then the lowercase Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltopbottom.xltop10top"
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
