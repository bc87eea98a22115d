' Exposes single properties of Office automation objects to the script engine as resolvers that
' MEF can discover, each exported as an IElementResolver. Each resolver fills its inherited
' _actions list in InitializeMetadata with one nested action per subject kind. An action's
' CanHandle accepts a step only when the previous step's result carries that action's subject type
' id. Its Execute then reads, and for two properties may also assign, a member of that previous
' result's wrapped object. Execute leaves the wrapped outcome in accessor.result, sets
' accessor.resolved and returns the same object, so it becomes the previous result of the next
' step in a chain.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exported under the IElementResolver contract so composition can create it through the
''' parameterless constructor that follows.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BoundTopResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' MEF builds exported parts through a parameterless constructor unless another one is marked
    ''' for importing, so giving this constructor required parameters would stop the part from being
    ''' created.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' The action is built with Nothing for its attributes, and its subject and result ids must
    ''' agree with SubjectTypeIds and ResultTypeIds below, or the resolver would advertise types its
    ''' action does not handle.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_textrange2_boundtop(Nothing)
        _actions.Add(action1)
    End Sub

    ''' <summary>
    ''' Script-facing name; it is the same member name that Execute reads on the target object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "BoundTop"
        End Get
    End Property

    ''' <summary>
    ''' A single subject id here, because this resolver has only one action; BuiltInResolver joins
    ''' several ids with commas instead.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' Agrees with the DoubleType.Result wrapper that Execute uses, so what is advertised and what
    ''' is produced match.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Read-only action: Execute never looks at accessor.isSettingValue, so it takes the read path
    ''' on every call.
    ''' </summary>
    Public Class action_textrange2_boundtop
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes, in order, the subject label, the attributes (Nothing from
            ' InitializeMetadata), the subject type id it consumes and the result type id it
            ' yields.
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared, not the object itself. Example:
            ' if the previous step was BoundTop, the result is tagged DoubleType.Id, so a further
            ' BoundTop step gets False here.
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The subject comes from the previous step; CanHandle has already matched its type id,
            ' so Obj is the text range object that is expected to carry the member read below.
            Dim target = accessor.prev.result.Obj

            ' The property is looked up by name on the subject object, and the value is whatever
            ' that object reports at this moment.
            Dim boundtop_ = target.BoundTop
            ' Wrapping with DoubleType.Result tags the value with DoubleType.Id, which is what
            ' later steps' CanHandle checks compare against.
            accessor.result = DoubleType.Result(boundtop_)
            ' Marks this step as done; the result object set above is both stored on the accessor
            ' and returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Shared so the id can be used without an instance; TypeId returns this same string so both
    ''' forms stay in step.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.boundtop"
        End Get
    End Property

    ''' <summary>
    ''' Instance view of the shared Id.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return BoundTopResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' Image lookup key, the lower-case form of Name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "boundtop"
        End Get
    End Property
End Class

''' <summary>
''' Same shape as BoundTopResolver, but it reads BoundWidth from the same kind of subject and also
''' yields a Double.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BoundWidthResolver
    Inherits AbstractOfficeResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' The one action is created afresh each time metadata is initialised, with no attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_textrange2_boundwidth(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BoundWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Like the BoundTop action, it is bound to text range subjects and has no write path.
    ''' </summary>
    Public Class action_textrange2_boundwidth
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for text range results; a paragraph format result, for example, falls
            ' through to False.
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            Dim boundwidth_ = target.BoundWidth
            ' The chain continues from a Double result, not from the text range, so a following
            ' step must accept DoubleType.Id.
            accessor.result = DoubleType.Result(boundwidth_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Differs from BoundTopResolver.Id only in its suffix; each resolver needs its own id.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.boundwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return BoundWidthResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "boundwidth"
        End Get
    End Property
End Class

''' <summary>
''' Unlike the resolvers above, its action both reads and assigns BuiltInFace on command bar
''' buttons.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BuiltInFaceResolver
    Inherits AbstractOfficeResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Single action covering both directions; the direction is chosen inside Execute rather
        ' than by a separate action.
        Dim action1 As New action_commandbarbutton_builtinface(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BuiltInFace"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarButtonType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Boolean is the type of the value read; an assignment does not produce a Boolean
            ' result.
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' One action handles get and set, chosen by accessor.isSettingValue.
    ''' </summary>
    Public Class action_commandbarbutton_builtinface
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            ' Assignment branch: the value to write comes from accessor.value, while the object
            ' written to is the previous step's result.
            If accessor.isSettingValue Then
                ' The Boolean value of the assigned expression goes through
                ' ScriptUtils.UndoubleQuotes, and val_ is left untyped, unlike the String-typed
                ' value in the ButtonName setter.
                Dim val_ = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                target.BuiltInFace = val_
                ' After a write the step's result is the button itself, not the assigned value, so
                ' a following step still operates on the same button.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read branch: the current value is wrapped as a Boolean result and replaces the
                ' button as the chain's subject.
                Dim builtinface_ = target.BuiltInFace
                accessor.result = BooleanType.Result(builtinface_)
                accessor.resolved = True
            End If
            ' Both branches have set accessor.result and accessor.resolved by this point.
            Return accessor.result
        End Function

    End Class

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.builtinface"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return BuiltInFaceResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "builtinface"
        End Get
    End Property
End Class

''' <summary>
''' Resolves one property across six subject kinds, with one action per kind; the actions differ
''' only in their label and subject id.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BuiltInResolver
    Inherits AbstractOfficeResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' Six actions, one for each id in SubjectTypeIds; supporting another subject kind means adding
    ''' both an action here and its id below.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_commandbar_builtin(Nothing)
        _actions.Add(action1)
        Dim action2 As New action_commandbarbutton_builtin(Nothing)
        _actions.Add(action2)
        Dim action3 As New action_commandbarcombobox_builtin(Nothing)
        _actions.Add(action3)
        Dim action4 As New action_commandbarcontrol_builtin(Nothing)
        _actions.Add(action4)
        Dim action5 As New action_commandbarpopup_builtin(Nothing)
        _actions.Add(action5)
        Dim action6 As New action_customxmlpart_builtin(Nothing)
        _actions.Add(action6)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BuiltIn"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of the six subject ids, with no spaces, in the same order as the
            ' actions are added in InitializeMetadata.
            Return OfficeCommandBarType.Id + "," +
                OfficeCommandBarButtonType.Id + "," +
                OfficeCommandBarComboBoxType.Id + "," +
                OfficeCommandBarControlType.Id + "," +
                OfficeCommandBarPopupType.Id + "," +
                OfficeCustomXMLPartType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result id serves all six subjects, because every action wraps its value with
            ' BooleanType.Result.
            Return BooleanType.Id
        End Get
    End Property


    ''' <summary>
    ''' Command bar subject; its read is the same as in the other five actions.
    ''' </summary>
    Public Class action_commandbar_builtin
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Each action accepts exactly one id. For a previous result tagged
            ' OfficeCommandBarPopupType.Id, only action_commandbarpopup_builtin among the six
            ' returns True here.
            If (accessor.prev.result.TypeId = OfficeCommandBarType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            ' Read only: none of the six BuiltIn actions checks isSettingValue.
            Dim builtin_ = target.BuiltIn
            accessor.result = BooleanType.Result(builtin_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Command bar button subject. A button result can reach both this action and the BuiltInFace
    ''' action, and which one applies is set by the resolver chosen for the step.
    ''' </summary>
    Public Class action_commandbarbutton_builtin
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            Dim builtin_ = target.BuiltIn
            accessor.result = BooleanType.Result(builtin_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Combo box subject, registered third.
    ''' </summary>
    Public Class action_commandbarcombobox_builtin
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            Dim builtin_ = target.BuiltIn
            accessor.result = BooleanType.Result(builtin_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Generic control subject. Its id is compared exactly, so a button or popup result does not
    ''' match here even if those are kinds of control.
    ''' </summary>
    Public Class action_commandbarcontrol_builtin
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarControlType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            Dim builtin_ = target.BuiltIn
            accessor.result = BooleanType.Result(builtin_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Popup subject, registered fifth.
    ''' </summary>
    Public Class action_commandbarpopup_builtin
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            Dim builtin_ = target.BuiltIn
            accessor.result = BooleanType.Result(builtin_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Custom XML part subject, the only one of the six that is not a command bar item.
    ''' </summary>
    Public Class action_customxmlpart_builtin
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            ' Same read as the command bar variants; the value is wrapped as Boolean whatever the
            ' subject kind.
            Dim builtin_ = target.BuiltIn
            accessor.result = BooleanType.Result(builtin_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' One id for the whole resolver, shared by all six actions.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.builtin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return BuiltInResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "builtin"
        End Get
    End Property
End Class

''' <summary>
''' Moves from a paragraph format to its bullet format, so the result is another Office object
''' rather than a scalar and later steps can chain on it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BulletResolver
    Inherits AbstractOfficeResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_paragraphformat2_bullet(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Bullet"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Result is an object type, which lets resolvers whose subject is a bullet format
            ' accept this step's output.
            Return OfficeBulletFormat2Type.Id
        End Get
    End Property

    Public Class action_paragraphformat2_bullet
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result are both Office object type ids, unlike the scalar results
            ' elsewhere in this file.
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, OfficeBulletFormat2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The paragraph format whose Bullet member is read.
            Dim target = accessor.prev.result.Obj

            Dim bullet_ = target.Bullet
            ' Tagging with OfficeBulletFormat2Type.Id is what allows a following step's CanHandle
            ' to recognise the object.
            accessor.result = OfficeBulletFormat2Type.Result(bullet_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.bullet"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return BulletResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bullet"
        End Get
    End Property
End Class

''' <summary>
''' Reads or assigns the ButtonName of a file dialog, with a String result on read.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ButtonNameResolver
    Inherits AbstractOfficeResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Single action handling both directions, like the BuiltInFace resolver.
        Dim action1 As New action_filedialog_buttonname(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ButtonName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFileDialogType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property

    ''' <summary>
    ''' Get and set action for file dialog subjects.
    ''' </summary>
    Public Class action_filedialog_buttonname
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeFileDialogType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            ' Assignment branch, taken when the step is the target of an assignment.
            If accessor.isSettingValue Then
                ' The value is read from StrVal and passed through ScriptUtils.UndoubleQuotes
                ' before being stored in a String variable.
                Dim button_ As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                target.ButtonName = button_
                ' As with BuiltInFace, a write passes the dialog on as the result, so the chain
                ' keeps working with the dialog rather than the new name.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim buttonname_ = target.ButtonName
                ' Read branch: the name is wrapped as a String result.
                accessor.result = StringType.Result(buttonname_)
                accessor.resolved = True
            End If
            ' Both branches have set accessor.result and resolved before returning.
            Return accessor.result
        End Function

    End Class

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.buttonname"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ButtonNameResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "buttonname"
        End Get
    End Property
End Class

''' <summary>
''' Reads whether a signature set allows a signature line to be added, and exposes the answer as a
''' Boolean.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CanAddSignatureLineResolver
    Inherits AbstractOfficeResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One read-only action for signature set subjects.
        Dim action1 As New action_signatureset_canaddsignatureline(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CanAddSignatureLine"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureSetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Read-only action; it is bound to the signature set type, not to the individual signature
    ''' type used by CanSetupResolver.
    ''' </summary>
    Public Class action_signatureset_canaddsignatureline
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An individual signature result (OfficeSignatureType.Id) does not match here, so it
            ' falls through to False.
            If (accessor.prev.result.TypeId = OfficeSignatureSetType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            Dim canaddsignatureline_ = target.CanAddSignatureLine
            ' Boolean result, so the chain leaves the signature set behind.
            accessor.result = BooleanType.Result(canaddsignatureline_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Id string for this resolver, returned again by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.canaddsignatureline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CanAddSignatureLineResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "canaddsignatureline"
        End Get
    End Property
End Class

''' <summary>
''' Read-only resolver for individual signatures, returning a Boolean.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class CanSetupResolver
    Inherits AbstractOfficeResolver

    Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Single action, built without attributes.
        Dim action1 As New action_signature_cansetup(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CanSetup"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSignatureType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Bound to OfficeSignatureType.Id; a signature set result is rejected by CanHandle.
    ''' </summary>
    Public Class action_signature_cansetup
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("signature", attributes, OfficeSignatureType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeSignatureType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj

            ' Reads CanSetup by name from the signature object that the previous step produced.
            Dim cansetup_ = target.CanSetup
            ' Wrapped as Boolean so later steps can match on BooleanType.Id.
            accessor.result = BooleanType.Result(cansetup_)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Shared id; TypeId below returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.cansetup"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CanSetupResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' Image lookup key, the lower-case form of Name, matching the pattern of every other resolver
    ''' here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cansetup"
        End Get
    End Property
End Class
