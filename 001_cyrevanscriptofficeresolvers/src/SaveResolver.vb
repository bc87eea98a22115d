' Exposes a script-level Save element for five Office object kinds, exported through MEF so the
' host can discover it as an IElementResolver. InitializeMetadata registers one nested action per
' subject kind, together with the parameters that action takes. Each action's CanHandle accepts
' the accessor only when the previous element's result has that action's subject type id. Its
' Execute takes the subject from accessor.prev.result, converts any positional parameters with
' ScriptUtils.ParseAccessorParam and calls Save on the subject. It then stores the wrapped result
' on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Public Class SaveResolver
    Inherits AbstractOfficeResolver
    ''' <summary>
    ''' Each action's parameters are added in the order Execute reads them, so SessionHandle (p1) is
    ''' added before EncryptionData (p0) to line up with param1 and param2.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_encryptionprovider_save As New action_encryptionprovider_save(ResolverActionAttributes.None)
        ' SessionHandle is declared as an integer and EncryptionData as a plain object, so the
        ' declared types give no finer check on the encryption data.
        Dim p1 As IElementResolverParameter = New ElementResolverParameter("SessionHandle", IntegerType.Id, False)
        action_encryptionprovider_save.Add(p1)
        Dim p0 As IElementResolverParameter = New ElementResolverParameter("EncryptionData", ObjectType.Id, False)
        action_encryptionprovider_save.Add(p0)
        _actions.Add(action_encryptionprovider_save)

        ' The shared workspace link and task actions call a parameterless Save, so nothing is
        ' added to them before they are registered.
        Dim action_sharedworkspacelink_save As New action_sharedworkspacelink_save(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspacelink_save)

        Dim action_sharedworkspacetask_save As New action_sharedworkspacetask_save(ResolverActionAttributes.None)
        _actions.Add(action_sharedworkspacetask_save)

        Dim action_themecolorscheme_save As New action_themecolorscheme_save(ResolverActionAttributes.None)
        ' Both theme scheme actions take a single string FileName, which Execute reads back from
        ' param1.
        Dim p11 As IElementResolverParameter = New ElementResolverParameter("FileName", StringType.Id, False)
        action_themecolorscheme_save.Add(p11)
        _actions.Add(action_themecolorscheme_save)

        Dim action_themefontscheme_save As New action_themefontscheme_save(ResolverActionAttributes.None)
        Dim p2 As IElementResolverParameter = New ElementResolverParameter("FileName", StringType.Id, False)
        action_themefontscheme_save.Add(p2)
        _actions.Add(action_themefontscheme_save)

    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
             Return "Save"
        End Get
    End Property
    ''' <summary>
    ''' The comma-separated list has one subject type id per registered action. For example, the
    ''' first entry, OfficeEncryptionProviderType.Id, is the type action_encryptionprovider_save
    ''' checks in CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeEncryptionProviderType.Id & "," & OfficeSharedWorkspaceLinkType.Id & "," & OfficeSharedWorkspaceTaskType.Id & "," & OfficeThemeColorSchemeType.Id & "," & OfficeThemeFontSchemeType.Id
        End Get
    End Property
    ''' <summary>
    ''' Reports the integer type, which is what the encryption provider action produces. The other
    ''' four actions declare EmptyType as their result type in their constructors.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared identifier, also returned by TypeId, so the class and its instances report the same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.save"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "save"
        End Get
    End Property
    ''' <summary>
    ''' Wraps Save on an encryption provider; it is the only action in this resolver whose Save call
    ''' returns a value.
    ''' </summary>
    Public Class action_encryptionprovider_save
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' After the label, the arguments give the subject type id that CanHandle checks and
            ' the result type id that Execute produces.
            MyBase.New("encryptionprovider", attributes, OfficeEncryptionProviderType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is made purely on the previous result's type id; the subject object itself
            ' is not inspected.
            If (accessor.prev.result.TypeId = OfficeEncryptionProviderType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim SessionHandle = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim EncryptionData = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' The value returned by Save is wrapped as an integer result, so it becomes the value
            ' of this element in the script.
            Dim ret = subject.Save(SessionHandle, EncryptionData)
            accessor.result = cyrevan.script.common.IntegerType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' The link and task actions have the same shape: each calls the parameterless Save and yields
    ''' an empty result.
    ''' </summary>
    Public Class action_sharedworkspacelink_save
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            subject.Save()
            ' An empty result is still stored and the accessor is marked resolved, so the element
            ' counts as evaluated even though Save returns nothing.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_sharedworkspacetask_save
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            subject.Save()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_themecolorscheme_save
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themecolorscheme", attributes, OfficeThemeColorSchemeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeThemeColorSchemeType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' FileName comes from the first accessor parameter and is converted by
            ' ScriptUtils.ParseAccessorParam before it is passed to Save.
            Dim FileName = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.Save(FileName)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Public Class action_themefontscheme_save
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themefontscheme", attributes, OfficeThemeFontSchemeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeThemeFontSchemeType.Id) Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Follows the same steps as the color scheme Execute: it reads FileName from param1, calls
        ''' Save and yields an empty result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim FileName = ScriptUtils.ParseAccessorParam(accessor.param1)
            subject.Save(FileName)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
