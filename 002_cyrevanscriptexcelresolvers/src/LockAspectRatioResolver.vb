' Exposes a script element named LockAspectRatio that reads or writes the LockAspectRatio setting
' of an Excel graphic, shape or shape range. The resolver registers one nested action per subject
' type, and each action looks at the type of the result the previous element produced. On read,
' the raw property value is wrapped as an Office tri-state result. On write, the object's property
' is assigned and the unchanged subject is handed on.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export attribute publishes this class as an IElementResolver so a composition container
''' can discover it without an explicit reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LockAspectRatioResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The three nested action classes share the same logic and differ only in their subject name
    ''' and subject type id.
    ''' </summary>
    Public Class action_graphic_lockaspectratio
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the subject name, the attributes, the accepted subject
            ' type and the result type.
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The action applies only when the preceding element in the chain produced a graphic.
            If accessor.prev.result.TypeId = ExcelGraphicType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The write path converts the supplied value to a string and strips its
                ' surrounding double quotes before it is assigned to the property.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj = accessor.prev.result.Obj
                obj.LockAspectRatio = value
                ' On write, the result stays the graphic itself rather than the assigned value, so
                ' any element that follows still acts on the same graphic.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.LockAspectRatio
                ' On read, the raw property value is wrapped in the tri-state result type declared
                ' in ResultTypeIds.
                accessor.result = OfficeMsoTriStateType.Result(value)
                accessor.resolved = True
            End If
            ' Both branches return the value they just stored in accessor.result.
            Return accessor.result
        End Function

    End Class

    Public Class action_shape_lockaspectratio
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches on the shape type id; otherwise it works the same way as the graphic
            ' action.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj = accessor.prev.result.Obj
                obj.LockAspectRatio = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.LockAspectRatio
                accessor.result = OfficeMsoTriStateType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_shaperange_lockaspectratio
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This matches on the shape range type id; otherwise it works the same way as the
            ' graphic action.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj = accessor.prev.result.Obj
                obj.LockAspectRatio = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim value = obj.LockAspectRatio
                accessor.result = OfficeMsoTriStateType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As ElementResolverAction
        ' Each action is added to _actions with an attributes value of 0, and its CanHandle check
        ' picks the action at run time.
        action = New action_graphic_lockaspectratio(0) : _actions.Add(action)
        action = New action_shape_lockaspectratio(0) : _actions.Add(action)
        action = New action_shaperange_lockaspectratio(0) : _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LockAspectRatio"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The comma-separated subject list names the same three types the actions accept, so
            ' adding a subject means changing both places.
            Return ExcelGraphicType.Id & "," & ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base class's shared Id, and TypeId exposes that value through the
    ''' instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.lockaspectratio"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The ImageKeys value is returned as a plain key string.
            Return "lockaspectratio"
        End Get
    End Property
End Class
