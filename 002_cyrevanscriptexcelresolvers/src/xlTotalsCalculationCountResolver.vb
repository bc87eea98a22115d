' Resolves the parameterless name xlTotalsCalculationCount into the integer 3. It applies to
' subjects of type ExcelXlTotalsCalculationType.Id, produced by XlTotalsCalculationResolver. The
' IElementResolver export makes the class visible to MEF. The one action registered in
' InitializeMetadata admits only parameterless access and returns the constant from Execute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlTotalsCalculationCountResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' The single registered action uses ByRef, as its sibling constants do.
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
            ' The subject is ExcelXlTotalsCalculationType.Id and the result IntegerType.Id, the
            ' same ids the properties at the bottom return.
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
            
            ' This returns True for zero parameters; with one argument, for example, it returns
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
            
            ' The action always produces IntegerType.Result(3), one below
            ' xlTotalsCalculationCountNumsResolver's 4. Each call creates a new Result.
            Dim res As Result = IntegerType.Result(3)
            
            ' The accessor receives the Result with resolved set to True, and the method returns
            ' that same object.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTotalsCalculationCount"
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
    ''' The Id is the parent prefix "excel.xltotalscalculation" joined by a dot to the lowercase
    ''' Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltotalscalculation.xltotalscalculationcount"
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
