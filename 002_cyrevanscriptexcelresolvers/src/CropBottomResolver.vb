' Lets scripts read and write the bottom crop of two Excel subjects, graphics and picture formats,
' as a double. The class is exported under IElementResolver and puts one action per subject type
' into the inherited action list when its metadata is initialized. Read-only properties publish
' its name, subject ids, result id and identity. Each action accepts an accessor only when the
' previous step's result has that action's subject type id. It then either writes the script value
' into the object's CropBottom member or reads that member back as a double result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CropBottomResolver
    Inherits AbstractExcelResolver
    
    Protected Overrides Sub InitializeMetadata()
        ' Both actions are added with no attributes, the graphic action first and then the
        ' picture-format one, so the list holds them in that order.
        Dim action As New action_graphic_cropbottom(ResolverActionAttributes.None)
        _actions.Add(action)
        Dim action1 As New action_pictureformat_cropbottom(ResolverActionAttributes.None)
        _actions.Add(action1)
        
        
    End Sub
    
    Overrides Readonly Property Name() As String
        Get
            Return ("CropBottom")
        End Get
    End Property
    
    Overrides Readonly Property SubjectTypeIds() As String
        Get
            ' Joins the two subject type ids with a comma and no space, so ids g and p give "g,p";
            ' they appear in the same order as the actions registered above.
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
            Return ("excel.cropbottom")
        End Get
    End Property
    
    Overrides Readonly Property TypeId() As String
        Get
            Return (Id)
        End Get
    End Property
    
    Overrides Readonly Property ImageKeys() As String
        Get
            Return ("cropbottom")
        End Get
    End Property
    
    Class action_graphic_cropbottom
        Inherits ElementResolverAction
        
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base action receives the tag "graphic", the caller's attributes, the graphic
            ' type id as subject and the double type id as result.
            MyBase.New("graphic", attributes, cyrevan.script.excel.ExcelGraphicType.Id, common.DoubleType.Id)
        End Sub
        
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding step's result decides the match; the resolver,
            ' scope and context arguments are not looked at.
            If accessor.prev.result.TypeId = cyrevan.script.excel.ExcelGraphicType.Id Then
                Return (True)
            End If
            Return (False)
        End Function
        
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            
            ' One method serves both reading and writing; isSettingValue picks the branch, and
            ' both branches end by marking the accessor resolved.
            If (accessor.isSettingValue) Then
                ' The script value is taken as a double and assigned as such.
                Dim valobj As Double = accessor.value.DoubleVal
                
                With accessor.prev.result.Obj
                    .CropBottom = valobj
                End With
                ' After a write, the step's result is the incoming graphic result rather than the
                ' double, so assigning 0.5 still leaves the graphic as the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CropBottom()

                    ' The value read back is wrapped by DoubleType.Result, which matches the
                    ' result type id given to the base constructor.
                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    ''' <summary>
    ''' Works the same way as the graphic action; only the subject type id it checks and passes to
    ''' its base differs.
    ''' </summary>
    Class action_pictureformat_cropbottom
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
                    .CropBottom = valobj
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim val As Object = .CropBottom()

                    accessor.result = cyrevan.script.common.DoubleType.Result(val)
                    accessor.resolved = True
                End With
            End If
            Return (accessor.result)
            
            
        End Function
        
        
    End Class
    
    
End Class
