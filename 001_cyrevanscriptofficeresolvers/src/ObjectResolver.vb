' Maps a COM add-in's Object property to a script element, published for composition as an
' IElementResolver. Its one action accepts a previous result tagged as a COM add-in. It then
' either assigns the script value to the add-in's Object property or reads that property and wraps
' it with the generic object type id. The add-in itself is reached by late binding through the
' previous result's Obj.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "--------------object---------------------"
<Export(GetType(IElementResolver))> _
Public Class ObjectResolver : Inherits AbstractOfficeResolver

#Region "metadata"
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.object"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCOMAddInType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Object"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "object"
        End Get
    End Property
#End Region


    Protected Overrides Sub InitializeMetadata()
        ' This single action, created with attributes 0, handles the only subject type listed in
        ' SubjectTypeIds.
        _actions.Add(New action_comaddin_object(0))
    End Sub

#Region "actions"
    Public Class action_comaddin_object : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("comaddin", attributes, _
                       OfficeCOMAddInType.Id, _
                       ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The match uses the previous result's type id only, so the chain must already have
            ' produced a COM add-in.
            Return accessor.prev.result.TypeId = OfficeCOMAddInType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' A string value is stripped of surrounding double quotes; any other value,
                ' such as an object, is used as it is.
                Dim val As Object = accessor.value.AnyVal
                If TypeOf val Is String Then val = ScriptUtils.UndoubleQuotes(CStr(val))
                Dim com_addin As Object = accessor.prev.result.Obj
                ' The assignment is late-bound on the add-in. A non-string value, such as an
                ' object from an earlier element, is handed over unchanged.
                com_addin.Object = val
                ' After a set the add-in's own result is passed on, so the chain keeps working on
                ' the add-in rather than on the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim com_addin As Object = accessor.prev.result.Obj
                Dim ret As Object = com_addin.Object
                ' Whatever the property returns, whether an object or Nothing, is tagged with the
                ' generic object type id.
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region

End Class

#End Region
