' Lets scripts get and set the right crop of Excel graphics and picture formats as a double value.
' The resolver is exported as an IElementResolver, and its metadata step adds two actions, one for
' each subject type. Its overridden properties report the name, the comma-joined subject ids, the
' double result id and the id "excel.cropright". An action runs only when the preceding step's
' result has its subject type id. A write stores the script's double in CropRight and keeps the
' subject as the result. A read returns CropRight wrapped as a double.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CropRightResolver
    Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_graphic_cropright(ResolverActionAttributes.None)
        ' The graphic action is added before the picture-format action, and neither carries any
        ' attributes.
        _actions.Add(action)
        Dim action1 As New action_pictureformat_cropright(ResolverActionAttributes.None)
        _actions.Add(action1)
        
        
    End Sub
    
    Overrides Readonly Property Name() As String
        Get
            Return ("CropRight")
        End Get
    End Property
    
    Overrides Readonly Property SubjectTypeIds() As String
        Get
            ' With graphic id g and picture-format id p, this returns "g,p", listing the subjects
            ' in the order their actions were added.
            Return (cyrevan.script.excel.ExcelGraphicType.Id + "," + cyrevan.script.excel.ExcelPictureFormatType.Id)
        End Get
    End Property
    
    Overrides Readonly Property ResultTypeIds() As String
        Get
            ' Both actions produce double results, so the single double type id covers the whole
            ' resolver.
            Return (cyrevan.script.common.DoubleType.Id)
        End Get
    End Property
    
    Public Shared Readonly Property Id() As String
        Get
            Return ("excel.cropright")
        End Get
    End Property
    
    Overrides Readonly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property
    
    Overrides Readonly Property ImageKeys() As String
        Get
            Return ("cropright")
        End Get
    End Property
    
    Class action_graphic_cropright
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes "graphic", the given attributes, the graphic type id and the double type id
            ' to the base action, in that order.
            MyBase.New("graphic", attributes, cyrevan.script.excel.ExcelGraphicType.Id, common.DoubleType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The resolver, scope and context arguments are ignored; the decision rests only on
            ' the previous result's type id.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelGraphicType.Id Then
                Return (True)
            End If
            Return (False)
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            If (accessor.isSettingValue) Then
                ' The incoming value is read as a double and assigned as such.
                Dim valobj As Double = accessor.value.DoubleVal
                
                With accessor.prev.result.Obj
                    .CropRight = valobj
                End With
                ' On assignment the result stays the graphic result that came in, so writing 3.0
                ' yields the graphic rather than 3.0.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CropRight()

                    ' A read turns the value into a result through DoubleType.Result, in line with
                    ' the double result type declared for this action.
                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    Class action_pictureformat_cropright
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pictureformat", attributes, excel.ExcelPictureFormatType.Id, common.DoubleType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = excel.ExcelPictureFormatType.Id Then
                Return (True)
            End If
            Return (False)
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            If (accessor.isSettingValue) Then
                Dim valobj As Double = accessor.value.DoubleVal
                
                With accessor.prev.result.Obj
                    ' Same write path as the graphic action, with the subject here being the
                    ' picture-format object from the previous step.
                    .CropRight = valobj
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CropRight()

                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    
End Class
