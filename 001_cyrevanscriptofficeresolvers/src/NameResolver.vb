' Gives script code the Name of fifteen kinds of Office object, taken from the result of the
' previous step in an element chain. The MEF Export attribute publishes the class as an
' IElementResolver. InitializeMetadata fills the inherited _actions list with one nested action
' per subject type. When an action's CanHandle sees that the previous result's TypeId equals its
' bound type, its Execute reads or writes Name on that result's Obj, stores the outcome in
' accessor.result and marks the accessor resolved. Five of the actions can also assign the name;
' the other ten only read it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' The export uses the IElementResolver contract rather than the concrete class, so an import that
''' asks for IElementResolver can pick this class up; without the attribute, composition would not
''' find this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NameResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Every action is built with Nothing for its ResolverActionAttributes, so none of them carries
    ''' attributes of its own. The adds run in the same order as the ids in SubjectTypeIds, and
    ''' adding a new subject type means changing both places.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The command bar, document property, Font2, shared workspace and theme font actions have
        ' a write branch in Execute; the other ten actions always read.
        Dim action1 = New action_commandbar_name(Nothing)
        _actions.Add(action1)
        Dim action2 = New action_customxmlvalidationerror_name(Nothing)
        _actions.Add(action2)
        Dim action3 = New action_documentinspector_name(Nothing)
        _actions.Add(action3)
        Dim action4 = New action_documentproperty_name(Nothing)
        _actions.Add(action4)
        Dim action5 = New action_font2_name(Nothing)
        _actions.Add(action5)
        Dim action6 = New action_metaproperty_name(Nothing)
        _actions.Add(action6)
        Dim action7 = New action_odsocolumn_name(Nothing)
        _actions.Add(action7)
        Dim action8 = New action_policyitem_name(Nothing)
        _actions.Add(action8)
        Dim action9 = New action_scopefolder_name(Nothing)
        _actions.Add(action9)
        Dim action10 = New action_serverpolicy_name(Nothing)
        _actions.Add(action10)
        Dim action11 = New action_sharedworkspace_name(Nothing)
        _actions.Add(action11)
        Dim action12 = New action_sharedworkspacemember_name(Nothing)
        _actions.Add(action12)
        Dim action13 = New action_themefont_name(Nothing)
        _actions.Add(action13)
        Dim action14 = New action_workflowtask_name(Nothing)
        _actions.Add(action14)
        Dim action15 = New action_workflowtemplate_name(Nothing)
        _actions.Add(action15)
    End Sub

    ''' <summary>
    ''' The name is the same "Name" for every subject type, so the actions, not this property, tell
    ''' the types apart.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Name"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The fifteen ids are joined with commas and no spaces, giving a string of the form
            ' "idA,idB,...,idO". A type listed here with no matching action would have no
            ' CanHandle in this resolver that accepts it, so keep this list in step with
            ' InitializeMetadata.
            Return OfficeCommandBarType.Id & "," & OfficeCustomXMLValidationErrorType.Id & "," & OfficeDocumentInspectorType.Id & "," & OfficeDocumentPropertyType.Id & "," & OfficeFont2Type.Id & "," & OfficeMetaPropertyType.Id & "," & OfficeODSOColumnType.Id & "," & OfficePolicyItemType.Id & "," & OfficeScopeFolderType.Id & "," & OfficeServerPolicyType.Id & "," & OfficeSharedWorkspaceType.Id & "," & OfficeSharedWorkspaceMemberType.Id & "," & OfficeThemeFontType.Id & "," & OfficeWorkflowTaskType.Id & "," & OfficeWorkflowTemplateType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' StringType.Id is the only declared result type, which matches the read path. On the
            ' write path, Execute instead returns the previous object result.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.name"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId forwards to the shared Id, so an instance and the class report the same
            ' "office.name" identifier without repeating the literal.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "name"
        End Get
    End Property

    ''' <summary>
    ''' This action handles Name when the previous step produced a command bar, and supports both
    ''' reading and assigning it.
    ''' </summary>
    Public Class action_commandbar_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives a key string, the attributes (Nothing from
            ' InitializeMetadata), the subject type id that CanHandle tests, and the result type
            ' id that the read branch produces.
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Both accessor.prev and its result are dereferenced directly, so this method needs a
            ' previous step that already holds a result. The check is a plain string equality on
            ' type ids, so only that exact id is accepted.
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeCommandBarType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' The isSettingValue flag picks assignment or read. On assignment the new text comes
            ' from accessor.value.StrVal, not from the previous result.
            If accessor.isSettingValue Then
                ' The raw StrVal goes through ScriptUtils.UndoubleQuotes first, so the name that
                ' is stored is that helper's output rather than the literal script text.
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim myobj = accessor.prev.result.Obj
                ' The write goes to the object held in prev.result.Obj. If Obj is declared as
                ' Object, Name is bound at run time against whatever that object exposes.
                myobj.Name = newValue
                ' After an assignment the result is the previous command bar result itself, not a
                ' string, so a following step still works on the command bar.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim myobj = accessor.prev.result.Obj
                Dim myresult = myobj.Name
                ' On a read, StringType.Result wraps the returned Name, so the next step sees a
                ' string-typed result that matches ResultTypeIds.
                accessor.result = StringType.Result(myresult)
                ' Both branches set resolved to True before they return, so once CanHandle has
                ' accepted, Execute never leaves the accessor unresolved.
                accessor.resolved = True
                Return accessor.result
            End If

        End Function
    End Class 'action_commandbar_name

    ''' <summary>
    ''' This action is read-only: Execute has no isSettingValue branch. Even when the accessor is
    ''' setting a value, it reads Name, returns it as a string and leaves the validation error
    ''' unchanged.
    ''' </summary>
    Public Class action_customxmlvalidationerror_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeCustomXMLValidationErrorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' For example, a previous result whose TypeId is OfficeCustomXMLValidationErrorType.Id
            ' and whose Obj has Name X becomes StringType.Result(X), and the accessor is marked
            ' resolved.
            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_customxmlvalidationerror_name

    ''' <summary>
    ''' This action is read-only like the validation-error action, because Execute always takes the
    ''' read path whatever isSettingValue says.
    ''' </summary>
    Public Class action_documentinspector_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentinspector", attributes, OfficeDocumentInspectorType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeDocumentInspectorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_documentinspector_name

    ''' <summary>
    ''' The document property action has the same read/write shape as the command bar action, so it
    ''' is one of the five subjects whose Name can be assigned.
    ''' </summary>
    Public Class action_documentproperty_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeDocumentPropertyType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim myobj = accessor.prev.result.Obj
                myobj.Name = newValue
                ' Returning the previous result after the write keeps the document property as the
                ' current subject, rather than the string that was just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim myobj = accessor.prev.result.Obj
                Dim myresult = myobj.Name
                accessor.result = StringType.Result(myresult)
                accessor.resolved = True
                Return accessor.result
            End If

        End Function
    End Class 'action_documentproperty_name

    ''' <summary>
    ''' The Font2 action also has a write branch, so a script can rename a Font2 object as well as
    ''' read its name.
    ''' </summary>
    Public Class action_font2_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeFont2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The value is unquoted in the same way as for the other writable actions, so the
                ' quoting rules match across all five of them.
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim myobj = accessor.prev.result.Obj
                myobj.Name = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim myobj = accessor.prev.result.Obj
                Dim myresult = myobj.Name
                accessor.result = StringType.Result(myresult)
                accessor.resolved = True
                Return accessor.result
            End If

        End Function
    End Class 'action_font2_name

    ''' <summary>
    ''' Execute for the metadata property action only reads. A set request gets the current name
    ''' back as a string, and nothing is assigned.
    ''' </summary>
    Public Class action_metaproperty_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeMetaPropertyType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_metaproperty_name

    ''' <summary>
    ''' The ODSO column action is read-only: it accepts only results whose TypeId is
    ''' OfficeODSOColumnType.Id and always returns the Name as a string.
    ''' </summary>
    Public Class action_odsocolumn_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("odsocolumn", attributes, OfficeODSOColumnType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeODSOColumnType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_odsocolumn_name

    ''' <summary>
    ''' The policy item action is read-only, with the same single read path as the other actions
    ''' that lack an isSettingValue check.
    ''' </summary>
    Public Class action_policyitem_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("policyitem", attributes, OfficePolicyItemType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficePolicyItemType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_policyitem_name

    ''' <summary>
    ''' The scope folder action is read-only. Its Execute does not look at isSettingValue at all.
    ''' </summary>
    Public Class action_scopefolder_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scopefolder", attributes, OfficeScopeFolderType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeScopeFolderType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_scopefolder_name

    ''' <summary>
    ''' The server policy action is read-only and returns StringType.Result of the Name for any
    ''' accepted input.
    ''' </summary>
    Public Class action_serverpolicy_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeServerPolicyType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_serverpolicy_name

    ''' <summary>
    ''' The shared workspace action supports assignment, unlike the shared workspace member action
    ''' below, which can only read.
    ''' </summary>
    Public Class action_sharedworkspace_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeSharedWorkspaceType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim myobj = accessor.prev.result.Obj
                ' Renaming writes straight to the workspace object held in the previous result.
                ' The action then hands that same result on, so a chained step continues on the
                ' workspace.
                myobj.Name = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim myobj = accessor.prev.result.Obj
                Dim myresult = myobj.Name
                accessor.result = StringType.Result(myresult)
                accessor.resolved = True
                Return accessor.result
            End If

        End Function
    End Class 'action_sharedworkspace_name

    ''' <summary>
    ''' The shared workspace member action is read-only, even though the workspace action above can
    ''' write. A set request here just returns the member's current Name as a string.
    ''' </summary>
    Public Class action_sharedworkspacemember_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sharedworkspacemember", attributes, OfficeSharedWorkspaceMemberType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeSharedWorkspaceMemberType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_sharedworkspacemember_name

    ''' <summary>
    ''' The theme font action supports both paths and is the last of the five writable actions
    ''' registered in InitializeMetadata.
    ''' </summary>
    Public Class action_themefont_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("themefont", attributes, OfficeThemeFontType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeThemeFontType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim myobj = accessor.prev.result.Obj
                myobj.Name = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
                Return accessor.result
            Else
                Dim myobj = accessor.prev.result.Obj
                Dim myresult = myobj.Name
                accessor.result = StringType.Result(myresult)
                accessor.resolved = True
                Return accessor.result
            End If

        End Function
    End Class 'action_themefont_name

    ''' <summary>
    ''' The workflow task action is read-only, with a single read path that produces a string
    ''' result.
    ''' </summary>
    Public Class action_workflowtask_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtask", attributes, OfficeWorkflowTaskType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeWorkflowTaskType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_workflowtask_name

    ''' <summary>
    ''' The workflow template action is the last one registered and is read-only like the task
    ''' action. For every input it accepts, it wraps Name in a string result and marks the accessor
    ''' resolved.
    ''' </summary>
    Public Class action_workflowtemplate_name
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workflowtemplate", attributes, OfficeWorkflowTemplateType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prevTypeId = accessor.prev.result.TypeId
            If prevTypeId = OfficeWorkflowTemplateType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim myobj = accessor.prev.result.Obj
            Dim myresult = myobj.Name
            accessor.result = StringType.Result(myresult)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class 'action_workflowtemplate_name

End Class 'NameResolver
