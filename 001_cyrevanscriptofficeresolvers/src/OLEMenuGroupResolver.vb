' Exposes a command bar popup's OLEMenuGroup property to the script engine as an element resolver,
' published for composition as an IElementResolver. The metadata properties give the element's id,
' the subject type it applies to and the type it yields. InitializeMetadata registers the single
' action that does the work. At run time that action checks that the previous element in the chain
' produced a popup. It then either writes the property from the script value or reads it and wraps
' it as an OLE menu group result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "--------------olemenugroup---------------------"
<Export(GetType(IElementResolver))> _
Public Class OLEMenuGroupResolver : Inherits AbstractOfficeResolver

#Region "metadata"
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.olemenugroup"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarPopupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoOLEMenuGroupType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property Name As String
        Get
            Return "OLEMenuGroup"
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "olemenugroup"
        End Get
    End Property
#End Region


    Protected Overrides Sub InitializeMetadata()
        ' This is the one action registered, created with attributes 0, so popup subjects are the
        ' only case this resolver handles.
        _actions.Add(New action_commandbarpopup_olemenugroup(0))
    End Sub

#Region "actions"
    Public Class action_commandbarpopup_olemenugroup : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, _
                       OfficeCommandBarPopupType.Id, _
                       OfficeMsoOLEMenuGroupType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matching uses only the type id of the previous element's result, so the chain must
            ' already hold a popup before this element is reached.
            Return accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is turned into text with CStr and then has surrounding double
                ' quotes stripped before the late-bound assignment below.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim command_bar As Object = accessor.prev.result.Obj
                command_bar.OLEMenuGroup = val
                ' A set hands on the popup's own result rather than the new value, so a following
                ' element still works on the same popup.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim command_bar As Object = accessor.prev.result.Obj
                Dim ret As Object = command_bar.OLEMenuGroup
                ' The raw property value is tagged with the OLE menu group type id, which is what
                ' any following element matches against.
                accessor.result = OfficeMsoOLEMenuGroupType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region

End Class

#End Region
