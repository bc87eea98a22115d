' Resolves the parameterless name xlToolbarProtectionNone into the integer constant -4143. It
' applies to a subject of type ExcelXlToolbarProtectionType.Id, produced by
' XlToolbarProtectionResolver. The class is exported to MEF as an IElementResolver. Its single
' action, added in InitializeMetadata, accepts only zero-parameter access and returns the constant
' from Execute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class xlToolbarProtectionNoneResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' ByRef is the attribute passed, as in every constant resolver here; the marker resolvers use
    ''' None.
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
            ' The action's subject and result ids, ExcelXlToolbarProtectionType.Id and
            ' IntegerType.Id, agree with the overriding properties below.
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
            
            ' With one or more arguments this returns False; only the plain name qualifies.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' The constant is negative, unlike the 2 of its sibling xlNoShapeChangesResolver, so
            ' it must be kept as a signed integer. A fresh Result is created per call, independent
            ' of scope and context.
            Dim res As Result = IntegerType.Result(-4143)
            
            ' The Result is written to the accessor with resolved set True, then returned
            ' unchanged.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlToolbarProtectionNone"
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
    ''' The string is "excel.xltoolbarprotection" plus "." plus the lowercase Name.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltoolbarprotection.xltoolbarprotectionnone"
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
