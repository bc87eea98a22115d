' Exposes the top crop of Excel graphics and picture formats to scripts as a double that can be
' read or assigned. The exported resolver builds its action list from one graphic action and one
' picture-format action. Fixed string properties give its name, subject ids, result id, id and
' image key. When an accessor's previous result has one of those subject type ids, the matching
' action either assigns the script's double to CropTop or reads CropTop back into a double result,
' and marks the accessor resolved either way.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CropTopResolver
    Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_graphic_croptop(ResolverActionAttributes.None)
        ' Actions go in graphic first and picture format second, both built with
        ' ResolverActionAttributes.None.
        _actions.Add(action)
        Dim action1 As New action_pictureformat_croptop(ResolverActionAttributes.None)
        _actions.Add(action1)
        
        
    End Sub
    
    Overrides Readonly Property Name() As String
        Get
            Return ("CropTop")
        End Get
    End Property
    
    Overrides Readonly Property SubjectTypeIds() As String
        Get
            ' The subject ids are joined by a single comma, so ids g and p become "g,p".
            Return (cyrevan.script.excel.ExcelGraphicType.Id + "," + cyrevan.script.excel.ExcelPictureFormatType.Id)
        End Get
    End Property
    
    Overrides Readonly Property ResultTypeIds() As String
        Get
            Return (cyrevan.script.common.DoubleType.Id)
        End Get
    End Property
    
    Public Shared Readonly Property Id() As String
        Get
            Return ("excel.croptop")
        End Get
    End Property
    
    Overrides Readonly Property TypeId() As String
        Get
            ' The instance TypeId and the shared Id are the same string, "excel.croptop".
            Return (Id)
        End Get
    End Property
    
    Overrides Readonly Property ImageKeys() As String
        Get
            Return ("croptop")
        End Get
    End Property
    
    Class action_graphic_croptop
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, cyrevan.script.excel.ExcelGraphicType.Id, common.DoubleType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The only match test is on the preceding result's type id; a result of any other type
            ' is refused.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelGraphicType.Id Then
                Return (True)
            End If
            Return (False)
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            If (accessor.isSettingValue) Then
                ' The double value is held as a Double when it is assigned.
                Dim valobj As Double = accessor.value.DoubleVal
                
                With accessor.prev.result.Obj
                    .CropTop = valobj
                End With
                ' After setting CropTop, the step passes the incoming graphic result through
                ' unchanged, so assigning 10.0 still gives the graphic as the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CropTop()

                    ' The read value is wrapped with DoubleType.Result, which matches the double
                    ' result type this action was constructed with.
                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    Class action_pictureformat_croptop
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The picture-format action declares the tag "pictureformat", the picture-format type
            ' id as subject and the double type id as result.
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
                    .CropTop = valobj
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CropTop()

                    ' Reads take the same path as the graphic action, here applied to the
                    ' picture-format object.
                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    
End Class
