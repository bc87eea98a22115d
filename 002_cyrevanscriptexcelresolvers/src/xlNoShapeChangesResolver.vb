' Resolves the parameterless name xlNoShapeChanges into the integer constant 2. It applies to a
' subject of type ExcelXlToolbarProtectionType.Id, which is what XlToolbarProtectionResolver
' yields. MEF loads the class through the IElementResolver export. InitializeMetadata adds one
' action: CanHandle admits only parameterless access, and Execute supplies the fixed value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlNoShapeChangesResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' The action is flagged ByRef rather than None. This class only hands the flag to the base
    ''' constructor.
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
            ' The subject is ExcelXlToolbarProtectionType.Id and the result is IntegerType.Id, the
            ' same pair that SubjectTypeIds and ResultTypeIds report.
            MyBase.New(
            	"noparam", _
            	attributes,
            	ExcelXlToolbarProtectionType.Id, _
            	IntegerType.Id
            )
        End Sub
        
        Public Overrides Function CanHandle( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Boolean
            
            ' An access carrying any argument gets False here, so only the bare name is handled.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' The value never varies: each call obtains a new Result from IntegerType.Result(2).
            ' The integer alone does not identify the constant, since
            ' xlTotalsCalculationAverageResolver also yields 2.
            Dim res As Result = IntegerType.Result(2)
            
            ' The Result is recorded on the accessor and marked resolved before the same object is
            ' returned.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlNoShapeChanges"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlToolbarProtectionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Built as XlToolbarProtectionResolver's Id, a dot, and the lowercase Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltoolbarprotection.xlnoshapechanges"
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
