' Lets scripts read and write an Excel axis's CrossesAt value as a double through a single action.
' The exported resolver registers that action, names the axis type id as its only subject and the
' double type id as its result. The action runs when the previous step's result has the axis type
' id. It either assigns the script's double to CrossesAt or reads CrossesAt back into a double
' result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CrossesAtResolver
    Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, since the axis is this resolver's only subject type.
        Dim action As New action_axis_crossesat(ResolverActionAttributes.None)
        _actions.Add(action)
        
        
    End Sub
    
    Overrides Readonly Property Name() As String
        Get
            Return ("CrossesAt")
        End Get
    End Property
    
    Overrides Readonly Property SubjectTypeIds() As String
        Get
            Return (cyrevan.script.excel.ExcelAxisType.Id)
        End Get
    End Property
    
    Overrides Readonly Property ResultTypeIds() As String
        Get
            Return (cyrevan.script.common.DoubleType.Id)
        End Get
    End Property
    
    Public Shared Readonly Property Id() As String
        Get
            Return ("excel.crossesat")
        End Get
    End Property
    
    Overrides Readonly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property
    
    Overrides Readonly Property ImageKeys() As String
        Get
            Return ("crossesat")
        End Get
    End Property
    
    Class action_axis_crossesat
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, cyrevan.script.excel.ExcelAxisType.Id, common.DoubleType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match rests only on the previous result carrying the axis type id; the other
            ' arguments are not used.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelAxisType.Id Then
                Return (True)
            End If
            Return (False)
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            If (accessor.isSettingValue) Then
                ' The crossing point arrives as a double and is assigned as such.
                Dim valobj As Double = accessor.value.DoubleVal
                
                With accessor.prev.result.Obj
                    .CrossesAt = valobj
                End With
                ' After a write the result is the axis result that came in, not the number
                ' assigned, so setting 2.5 leaves the axis as the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CrossesAt()

                    ' A read wraps the CrossesAt value with DoubleType.Result, in line with the
                    ' double result type declared in the constructor.
                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    
End Class
