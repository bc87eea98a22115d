' Lets a script open the settings of an Office encryption provider through its ShowSettings
' method. InitializeMetadata declares four parameters: a session handle as an integer, a parent
' window as an object, and two booleans for read-only and remove. CanHandle admits the element
' only after an encryption provider. Execute parses the four accessor arguments, passes them by
' position to a late-bound ShowSettings call and yields an empty result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class ShowSettingsResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_encryptionprovider_showsettings As New action_encryptionprovider_showsettings(0)
        ' Parameters are added in the order SessionHandle, ParentWindow, ReadOnly, Remove, and
        ' Execute forwards param1 to param4 in that same order. Reordering these Add calls without
        ' changing Execute would send values to the wrong argument.
        Dim param0_action_encryptionprovider_showsettings As New ElementResolverParameter("SessionHandle", cyrevan.script.common.IntegerType.Id, False)
        action_encryptionprovider_showsettings.Add(param0_action_encryptionprovider_showsettings)

        Dim param1_action_encryptionprovider_showsettings As New ElementResolverParameter("ParentWindow", cyrevan.script.common.ObjectType.Id, False)
        action_encryptionprovider_showsettings.Add(param1_action_encryptionprovider_showsettings)

        Dim param2_action_encryptionprovider_showsettings As New ElementResolverParameter("ReadOnly", cyrevan.script.common.BooleanType.Id, False)
        action_encryptionprovider_showsettings.Add(param2_action_encryptionprovider_showsettings)

        Dim param3_action_encryptionprovider_showsettings As New ElementResolverParameter("Remove", cyrevan.script.common.BooleanType.Id, False)
        action_encryptionprovider_showsettings.Add(param3_action_encryptionprovider_showsettings)

        _actions.Add(action_encryptionprovider_showsettings)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowSettings"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeEncryptionProviderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.showsettings"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ShowSettingsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showsettings"
        End Get
    End Property

    Public Class action_encryptionprovider_showsettings
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, cyrevan.script.common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            Select Case accessor.prev.result.TypeId
                ' Matching is on the previous result's type id alone; any other subject returns
                ' False.
                Case OfficeEncryptionProviderType.Id
                    Return True
            End Select

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim baseObj As Object = accessor.prev.result.Obj
            ' Each argument goes through ScriptUtils.ParseAccessorParam. The declared integer and
            ' boolean types are not applied in this method, so conversion is left to that helper
            ' and to the late-bound call.
            Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
            ' The four values are matched to ShowSettings by position when the late-bound call is
            ' made at run time.
            baseObj.ShowSettings(p1, p2, p3, p4)
            ' Nothing from ShowSettings is kept; the chain result becomes the empty type.
            accessor.result = cyrevan.script.common.EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
