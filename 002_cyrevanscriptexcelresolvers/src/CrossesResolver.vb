' Lets scripts read and assign an Excel axis's Crosses setting through one action. The resolver is
' exported as an IElementResolver, lists the axis type id as its subject and
' ExcelXlAxisCrossesType as its result. The action matches when the preceding result has the axis
' type id. On a set it assigns a string taken from the script value to Crosses. On a get it wraps
' Crosses through ExcelXlAxisCrossesType.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CrossesResolver
    Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_axis_crosses(ResolverActionAttributes.None)
        _actions.Add(action)
        
        
    End Sub
    
    Overrides Readonly Property Name() As String
        Get
            Return ("Crosses")
        End Get
    End Property
    
    Overrides Readonly Property SubjectTypeIds() As String
        Get
            Return (cyrevan.script.excel.ExcelAxisType.Id)
        End Get
    End Property
    
    Overrides Readonly Property ResultTypeIds() As String
        Get
            ' Unlike the double-valued resolvers, the result type here is ExcelXlAxisCrossesType's
            ' id, and the action constructor below declares the same id.
            Return (cyrevan.script.excel.ExcelXlAxisCrossesType.Id)
        End Get
    End Property
    
    Public Shared Readonly Property Id() As String
        Get
            Return ("excel.crosses")
        End Get
    End Property
    
    Overrides Readonly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property
    
    Overrides Readonly Property ImageKeys() As String
        Get
            Return ("crosses")
        End Get
    End Property
    
    Class action_axis_crosses
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, cyrevan.script.excel.ExcelAxisType.Id, cyrevan.script.excel.ExcelXlAxisCrossesType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared, against the axis type id.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelAxisType.Id Then
                Return (True)
            End If
            Return (False)
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            If (accessor.isSettingValue) Then
                ' The setter reads AnyVal rather than DoubleVal, passes it through
                ' ScriptUtils.UndoubleQuotes, and assigns the resulting string to Crosses.
                Dim valobj As String = common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                
                With accessor.prev.result.Obj
                    .Crosses = valobj
                End With
                ' The incoming axis result is returned after the write, so the step's result stays
                ' the axis.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .Crosses()

                    ' A read wraps the value with ExcelXlAxisCrossesType.Result, not the double
                    ' type, matching ResultTypeIds.
                    accessor.result = cyrevan.script.excel.ExcelXlAxisCrossesType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    
End Class
