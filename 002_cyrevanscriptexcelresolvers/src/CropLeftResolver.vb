' Gives scripts read and write access to the left crop of graphics and picture formats, handled as
' a double. The exported resolver registers a graphic action and a picture-format action in its
' inherited action list and describes itself through fixed name, subject, result and id strings.
' At run time an action matches when the previous step's result has its subject type id. On a set
' it assigns the script's double to the object's CropLeft member; on a get it reads CropLeft and
' wraps it as a double result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CropLeftResolver
    Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_graphic_cropleft(ResolverActionAttributes.None)
        ' Registration order is graphic and then picture format; both actions start with
        ' ResolverActionAttributes.None.
        _actions.Add(action)
        Dim action1 As New action_pictureformat_cropleft(ResolverActionAttributes.None)
        _actions.Add(action1)
        
        
    End Sub
    
    Overrides Readonly Property Name() As String
        Get
            Return ("CropLeft")
        End Get
    End Property
    
    Overrides Readonly Property SubjectTypeIds() As String
        Get
            ' The subject list is the graphic type id, a comma, then the picture-format type id,
            ' for example "g,p" for ids g and p.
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
            Return ("excel.cropleft")
        End Get
    End Property
    
    Overrides Readonly Property TypeId() As String
        Get
            ' TypeId returns the shared Id, so "excel.cropleft" is the same whether it is read
            ' through the class or through an instance.
            Return (Id)
        End Get
    End Property
    
    Overrides Readonly Property ImageKeys() As String
        Get
            Return ("cropleft")
        End Get
    End Property
    
    Class action_graphic_cropleft
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, cyrevan.script.excel.ExcelGraphicType.Id, common.DoubleType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match compares only the previous result's type id with the graphic type id; any
            ' other id returns False.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelGraphicType.Id Then
                Return (True)
            End If
            Return (False)
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            If (accessor.isSettingValue) Then
                ' The double value is kept as a Double for the assignment.
                Dim valobj As Double = accessor.value.DoubleVal
                
                With accessor.prev.result.Obj
                    .CropLeft = valobj
                End With
                ' A set hands back the same graphic result it received, not the assigned double,
                ' so a later step still works on the graphic.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CropLeft()

                    ' On a read, CropLeft's value goes through DoubleType.Result, so the step's
                    ' result is built by the double type that the constructor names.
                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    Class action_pictureformat_cropleft
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the tag "pictureformat", with the picture-format type id as subject and the
            ' double type id as result.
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
                    .CropLeft = valobj
                End With
                accessor.result = accessor.prev.result
                ' Both branches set resolved to True, so a matched picture-format step counts as
                ' resolved whether it read or wrote.
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CropLeft()

                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    
End Class
