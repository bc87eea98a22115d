' Resolves the Filename property for two Excel subject types, graphic and publish object, through
' two nested actions. The two actions have identical bodies and differ only in the type id they
' accept. InitializeMetadata registers both in _actions, graphic first, and SubjectTypeIds lists
' both ids. For either type, a set passes the script's string through ScriptUtils.UndoubleQuotes
' and writes it. A get wraps the current value as a string result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class FilenameResolver
    Inherits AbstractExcelResolver

    Public Class action_graphic_filename
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("graphic", attributes, ExcelGraphicType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This check is the only thing that separates this action from the publish-object one
            ' below, since both share the same name-based property access.
            If (accessor.prev.result.TypeId = ExcelGraphicType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' The string is run through UndoubleQuotes before assignment. Reads return
                ' Filename as it comes back, with no reverse conversion applied.
                Dim filename As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim oo1 As Object = accessor.prev.result.Obj
                oo1.Filename = filename
                ' A set makes the graphic itself the element's result, not the new filename
                ' string.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim I1 As Object = oo1.Filename
                accessor.result = StringType.Result(I1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_publishobject_filename
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same structure as the graphic action; only the type ids in the constructor and in
            ' CanHandle differ. An edit to either Execute body needs mirroring in the other to
            ' keep both subject types behaving alike.
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPublishObjectType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                Dim filename As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim oo1 As Object = accessor.prev.result.Obj
                oo1.Filename = filename
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim I1 As Object = oo1.Filename
                accessor.result = StringType.Result(I1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim oo1 As New action_graphic_filename(Nothing)
        ' Each action is added right after it is constructed. Neither action gets parameters, so
        ' Filename is always accessed as a plain property.
        _actions.Add(oo1)
        Dim oo2 As New action_publishobject_filename(Nothing)
        _actions.Add(oo2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Filename"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two ids are joined with a comma into one string. They correspond one-to-one with
            ' the two actions registered in InitializeMetadata.
            Return ExcelGraphicType.Id & "," & ExcelPublishObjectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.filename"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "filename"
        End Get
    End Property
End Class
