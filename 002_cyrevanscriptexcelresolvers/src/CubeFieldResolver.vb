' Gives scripts read access to the CubeField of an Excel pivot field through one action. The
' exported resolver names the pivot-field type id as its subject and the cube-field type id as its
' result. The action matches when the previous step's result has the pivot-field type id. It then
' reads CubeField and wraps it as a cube-field result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CubeFieldResolver
    Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pivotfield_cubefield(ResolverActionAttributes.None)
        _actions.Add(action)
        
        
    End Sub
    
    Overrides Readonly Property Name() As String
        Get
            Return ("CubeField")
        End Get
    End Property
    
    Overrides Readonly Property SubjectTypeIds() As String
        Get
            Return (cyrevan.script.excel.ExcelPivotFieldType.Id)
        End Get
    End Property
    
    Overrides Readonly Property ResultTypeIds() As String
        Get
            Return (cyrevan.script.excel.ExcelCubeFieldType.Id)
        End Get
    End Property
    
    Public Shared Readonly Property Id() As String
        Get
            Return ("excel.cubefield")
        End Get
    End Property
    
    Overrides Readonly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property
    
    Overrides Readonly Property ImageKeys() As String
        Get
            Return ("cubefield")
        End Get
    End Property
    
    Class action_pivotfield_cubefield
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Both the subject id (pivot field) and the result id (cube field) are Excel object
            ' types, so the result can be a subject for later steps.
            MyBase.New("pivotfield", attributes, cyrevan.script.excel.ExcelPivotFieldType.Id, cyrevan.script.excel.ExcelCubeFieldType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match depends only on the preceding result's type id being the pivot-field type
            ' id.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelPivotFieldType.Id Then
                Return (True)
            End If
            Return (False)
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no branch on isSettingValue here: every call reads CubeField, wraps it with
            ' ExcelCubeFieldType.Result, and marks the accessor resolved.
            With accessor.prev.result.Obj
                Dim val As Object = .CubeField()

                accessor.result = cyrevan.script.excel.ExcelCubeFieldType.Result(val)
                accessor.resolved = True
            End With
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    
End Class
