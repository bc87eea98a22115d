' For an Excel subject accessed with no parameters, produces a Result holding only the type id
' ExcelXlTopBottomType.Id and no value. The IElementResolver export lets MEF load the class. The
' single action added in InitializeMetadata decides in CanHandle whether it applies and writes the
' outcome in Execute. xlTop10BottomResolver and xlTop10TopResolver take this marker type as their
' subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))> _
Public Class XlTopBottomResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub
    
    ''' <summary>
    ''' There is no overload: only the parameterless action exists, registered with attributes None.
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
            ' The arguments run action name, attributes, subject type, result type. The two ids
            ' match SubjectTypeIds and ResultTypeIds.
            MyBase.New( _
            	"noparam", _
            	attributes, _
            	ExcelType.Id,
            	ExcelXlTopBottomType.Id
            )
        End Sub
        
        Public Overrides Function CanHandle( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Boolean
            
            ' Has0Params alone decides: an access with no arguments yields True, and every other
            ' access yields False.
            If accessor.Has0Params Then Return True
            Return False
        End Function
        
        Public Overrides Function Execute( _
            		ByVal resolver As IElementResolver, _
            		ByVal scope As Scope, _
            		ByVal context As ElementContext, _
            		ByVal accessor As ElementAccessor _
            	) As Object
            
            ' A new Result is made on every call, so nothing is shared between executions. Only
            ' TypeId is filled in.
            Dim res As New Result()
            res.TypeId = ExcelXlTopBottomType.Id
            
            ' The outcome goes onto the accessor and resolved is set, and then the stored object
            ' is returned.
            accessor.result = res
            accessor.resolved = True
            
            Return accessor.result
        End Function
    End Class
    
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlTopBottom"
        End Get
    End Property
    
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTopBottomType.Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' This Shared Id is also returned by TypeId. It is the prefix of the Ids of both xlTop10
    ''' constant resolvers.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xltopbottom"
        End Get
    End Property
    
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xltopbottom"
        End Get
    End Property
    
End Class
