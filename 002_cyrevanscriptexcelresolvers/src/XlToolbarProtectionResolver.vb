' Maps a parameterless access on an Excel subject to a marker Result that carries only the type id
' ExcelXlToolbarProtectionType.Id and no value. MEF finds the class through its IElementResolver
' export. InitializeMetadata registers one nested action: its CanHandle filters by parameter count
' and its Execute builds the result. The marker type is the subject of xlNoShapeChangesResolver
' and xlToolbarProtectionNoneResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class XlToolbarProtectionResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' Exactly one action is registered here, with attributes None; the constant resolvers in this
    ''' document pass ByRef instead.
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
            ' The subject type ExcelType.Id comes before the result type, the same pair that
            ' SubjectTypeIds and ResultTypeIds report below.
            MyBase.New( _
            	"noparam", _
            	attributes, _
            	ExcelType.Id,
            	ExcelXlToolbarProtectionType.Id
            )
        End Sub
        
        Public Overrides Function CanHandle( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Boolean
            
            ' Zero parameters is the only form accepted, so an access carrying one argument gets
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
            
            ' Each call builds a fresh Result with only TypeId set, and resolver, scope and
            ' context are never read.
            Dim res As New Result()
            res.TypeId = ExcelXlToolbarProtectionType.Id
            
            ' One object is stored on the accessor, flagged resolved and returned, so both places
            ' hold the same instance.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlToolbarProtection"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlToolbarProtectionType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' This Id is Shared so it can be read without an instance, and TypeId returns it. Its form is
    ''' "excel." plus the lowercase Name, which is also the ImageKeys value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltoolbarprotection"
        End Get
    End Property
    
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xltoolbarprotection"
        End Get
    End Property
    
End Class
