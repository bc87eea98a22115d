Imports cyrevan.script.common

Partial Public Class ParentResolver

    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Parent step for elements typed OfficeBulletFormat2Type. The other 70 classes in this
    ''' file share this shape: a base constructor naming the subject and result types, CanHandle
    ''' on the previous result's TypeId, and a late-bound Parent read in Execute. They differ
    ''' only in subject type, name string and, for five command bar control types, the result
    ''' wrapper.
    ''' </summary>
    Public Class action_bulletformat2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' The subject Id passed here is the one CanHandle tests, and the result Id names the
        ''' type whose Result wrapper Execute uses, so change them together. attributes is
        ''' passed on unchanged.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Arguments go in the order name string, attributes, subject Id, result Id, and every
            ' constructor in this file uses that same order.
            MyBase.New("bulletformat2", attributes, OfficeBulletFormat2Type.Id(), ObjectType.Id())
        End Sub

        ''' <summary>
        ''' Precondition: accessor.prev and its result are set. If either is Nothing, reading
        ''' TypeId throws instead of returning False. resolver, scope and context are not
        ''' consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' This compares the recorded TypeId exactly and does not check the runtime class
            ' of Obj. An element recorded under any other Id gets False here, even if its
            ' object has a Parent.
            If accessor.prev.result.TypeId = OfficeBulletFormat2Type.Id() Then
                ' True rests on the TypeId alone. Obj itself is not inspected, so a wrong object
                ' recorded under this Id still passes.
                Return True
            End If
            ' Every other TypeId ends here, including OfficeFont2Type.Id() and
            ' OfficeParagraphFormat2Type.Id(), which have their own actions further down.
            Return False
        End Function

        ''' <summary>
        ''' Execute does not repeat the TypeId test from CanHandle and never uses resolver, scope or
        ''' context. It reads accessor.prev.result.Obj and writes only accessor.result and
        ''' accessor.resolved. For example, if prev.result holds a bullet format object B, the
        ''' return value is ObjectType.Result(B.Parent).
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Despite its name, this variable holds the element whose Parent is read, taken
            ' from the previous step's result.
            Dim parent As Object = accessor.prev.result.Obj

            ' A late-bound call on an Object. It compiles only under Option Strict Off, and
            ' Parent is looked up at run time. If Obj is Nothing or has no Parent member, this
            ' line throws and accessor is left as it was.
            Dim result As Object = parent.Parent()

            ' A Parent of Nothing is not filtered out here; it goes to ObjectType.Result as
            ' returned.
            accessor.result = ObjectType.Result(result)
            ' Set only after result holds the wrapped value, so an exception in any step above
            ' leaves resolved unchanged.
            accessor.resolved = True

            ' Returns the wrapper from ObjectType.Result, the same object now held in
            ' accessor.result, not the raw value from Parent.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single COM add-in, name "comaddin". The COMAddIns collection has its
    ''' own action next, since CanHandle matches the exact Id. The result is a generic object.
    ''' </summary>
    Public Class action_comaddin_parent
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' The class declares no fields. attributes is the only argument that can differ between
        ''' instances, because the name and both Ids are fixed in the base call.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "comaddin", the subject is OfficeCOMAddInType.Id() and the result is
            ' ObjectType.Id(). CanHandle and Execute below must keep to these same two types.
            MyBase.New("comaddin", attributes, OfficeCOMAddInType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' An add-in collection recorded under OfficeCOMAddInsType.Id() fails this test, and
            ' action_comaddins_parent accepts it instead.
            If accessor.prev.result.TypeId = OfficeCOMAddInType.Id() Then
                Return True
            End If
            ' Reached for any Id other than the single add-in's, whatever object the previous
            ' result holds.
            Return False
        End Function

        ''' <summary>
        ''' resolver, scope and context are ignored. All input comes from accessor.prev.result and
        ''' all output goes to accessor.result and accessor.resolved.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is called with no arguments through late binding, so a Parent member that
            ' requires arguments fails here at run time.
            Dim result As Object = parent.Parent()

            accessor.result = ObjectType.Result(result)
            ' A caller testing accessor.resolved sees True only after both the Parent read and the
            ' ObjectType.Result wrap have completed.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Collection counterpart of the add-in action, matched only on OfficeCOMAddInsType.Id(),
    ''' so an add-in item is rejected here. The result is wrapped with ObjectType.Result.
    ''' </summary>
    Public Class action_comaddins_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' This constructor has the same shape as the add-in one. Only the subject Id,
            ' OfficeCOMAddInsType.Id(), and the name string "comaddins" change.
            MyBase.New("comaddins", attributes, OfficeCOMAddInsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: a TypeId equal to OfficeCOMAddInsType.Id() gives True, and
            ' OfficeCOMAddInType.Id(), the single add-in, gives False.
            If accessor.prev.result.TypeId = OfficeCOMAddInsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Obj is read as Object with no cast, so the late-bound call below decides at run time
            ' whether the collection has a Parent.
            Dim parent As Object = accessor.prev.result.Obj

            Dim result As Object = parent.Parent()

            ' The collection's Parent goes into the generic wrapper. No step here narrows it to a
            ' more specific Office type.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Execute's return value and accessor.result refer to the same wrapper, so a caller
            ' may use either.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a command bar itself. Its result is declared and wrapped as ObjectType,
    ''' not OfficeCommandBarType; only the control actions that follow wrap as a command bar.
    ''' </summary>
    Public Class action_commandbar_parent
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' The only value that varies per instance is attributes. Everything else this action needs
        ''' is fixed in the base call.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject Id here is the same OfficeCommandBarType.Id() that the five control
            ' actions below pass as their result Id.
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the single bar matches. OfficeCommandBarsType.Id(), the collection, fails here
            ' and is accepted by action_commandbars_parent.
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The Obj read here is whatever the previous step stored. Its runtime class is not
            ' checked against the command bar type.
            Dim parent As Object = accessor.prev.result.Obj

            ' If the late-bound call throws, the exception leaves Execute before either accessor
            ' member is written.
            Dim result As Object = parent.Parent()

            ' The wrap is generic, so whatever the bar's Parent is, the declared result here is
            ' ObjectType.Id() and not a command bar Id.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a command bar button. This is one of five actions, with combo box,
    ''' control, controls and popup, whose result is declared as OfficeCommandBarType instead of
    ''' ObjectType.
    ''' </summary>
    Public Class action_commandbarbutton_parent
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' No field is stored. attributes is handed straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The result Id here is OfficeCommandBarType.Id(), and Execute must wrap with
            ' OfficeCommandBarType.Result to match. That Id is also listed in ResultTypeIds.
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id(), OfficeCommandBarType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A button recorded under OfficeCommandBarControlType.Id() instead of its own Id fails
            ' here, and action_commandbarcontrol_parent accepts it.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id() Then
                Return True
            End If
            ' Any Id other than the button's ends here, including the combo box, popup and control
            ' Ids that share this action's result type.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Obj is expected to be the button held by the previous result. resolver, scope and
            ' context play no part.
            Dim parent As Object = accessor.prev.result.Obj

            ' The late-bound Parent read returns Object, and that value passes unchanged to the
            ' command bar wrapper below.
            Dim result As Object = parent.Parent()

            ' Nothing in this method checks that Parent returned a command bar before it is
            ' wrapped as one.
            accessor.result = OfficeCommandBarType.Result(result)
            ' resolved is set after the command bar wrapper is stored, so a wrap failure leaves
            ' resolved as it was.
            accessor.resolved = True

            ' Trace: a previous result recorded as a button with Obj = btn gives
            ' OfficeCommandBarType.Result(btn.Parent), which is both stored and returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Combo box counterpart of the button action above, with the same command bar result. Only
    ''' the subject type and the name string "commandbarcombobox" differ.
    ''' </summary>
    Public Class action_commandbarcombobox_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The result Id OfficeCommandBarType.Id() pairs with OfficeCommandBarType.Result in
            ' Execute. Changing one without the other makes the declared result type differ from
            ' the wrapper used.
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id(), OfficeCommandBarType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only OfficeCommandBarComboBoxType.Id() passes. A combo box recorded under the
            ' general control Id is accepted by the control action instead.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id() Then
                Return True
            End If
            ' A False here leaves accessor untouched, since CanHandle never writes to it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The combo box object is taken as stored by the previous step. This action neither
            ' copies nor checks it.
            Dim parent As Object = accessor.prev.result.Obj

            ' The late-bound call passes no arguments and takes whatever Parent returns.
            Dim result As Object = parent.Parent()

            ' As in the button action, the value from Parent is wrapped as a command bar with no
            ' type check.
            accessor.result = OfficeCommandBarType.Result(result)
            accessor.resolved = True

            ' The caller receives the command bar wrapper, not the raw Parent value.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for the general control type, matched only on
    ''' OfficeCommandBarControlType.Id(). A button or popup recorded under its own Id is
    ''' rejected here and taken by its own action. The result is wrapped as a command bar.
    ''' </summary>
    Public Class action_commandbarcontrol_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject is OfficeCommandBarControlType.Id() and the result is
            ' OfficeCommandBarType.Id(). This is the general control case, and the button, combo
            ' box and popup actions have their own subject Ids.
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id(), OfficeCommandBarType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' An exact match is required. The more specific control Ids used by the button, combo
            ' box and popup actions do not match here.
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id() Then
                Return True
            End If
            ' Returning False on a mismatch lets the action for the element's actual recorded Id
            ' accept it.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The control object comes from accessor.prev.result, which Execute only reads and
            ' never replaces.
            Dim parent As Object = accessor.prev.result.Obj

            ' The lookup runs on the object's run-time type, so any control class that exposes
            ' Parent works here.
            Dim result As Object = parent.Parent()

            ' The command bar wrapper is used here, matching the result Id given in the
            ' constructor.
            accessor.result = OfficeCommandBarType.Result(result)
            ' This flag is the last state change before the return. Any exception earlier leaves
            ' both accessor members unchanged.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' A collection type, yet like the single controls it resolves to a command bar rather than
    ''' a generic object.
    ''' </summary>
    Public Class action_commandbarcontrols_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' This collection action declares a command bar result, like the single controls, and
            ' not ObjectType.Id() as the other collections in this file do.
            MyBase.New("commandbarcontrols", attributes, OfficeCommandBarControlsType.Id(), OfficeCommandBarType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The collection Id OfficeCommandBarControlsType.Id() is distinct from the single
            ' control Id, so neither action accepts the other's elements.
            If accessor.prev.result.TypeId = OfficeCommandBarControlsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Obj here is the controls collection taken from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The collection's own Parent is read at run time, with no argument and no cast.
            Dim result As Object = parent.Parent()

            ' The collection's Parent is wrapped as a command bar, the same wrapper the five
            ' control actions use.
            accessor.result = OfficeCommandBarType.Result(result)
            accessor.resolved = True

            ' The wrapper returned here is the one just assigned, so a caller gets the same object
            ' that accessor.result holds.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Popup control, keyed on OfficeCommandBarPopupType.Id(), with the same command bar result
    ''' as the other control actions.
    ''' </summary>
    Public Class action_commandbarpopup_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name "commandbarpopup" and the subject OfficeCommandBarPopupType.Id() belong
            ' together, and the result Id matches the wrap in Execute below.
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id(), OfficeCommandBarType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A popup recorded under the general control Id fails this test and falls to
            ' action_commandbarcontrol_parent.
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Whatever object is stored under the popup Id is read here. Nothing checks that it
            ' really is a popup.
            Dim parent As Object = accessor.prev.result.Obj

            ' The same late-bound Parent read as every action in this file, so the same run-time
            ' failure modes apply.
            Dim result As Object = parent.Parent()

            ' This is the last of the five OfficeCommandBarType.Result wraps. Every action after
            ' it uses ObjectType.Result.
            accessor.result = OfficeCommandBarType.Result(result)
            ' The flag is set only once the wrapper is stored, never on a path that threw.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent of the CommandBars collection, wrapped as a generic object like CommandBar
    ''' itself.
    ''' </summary>
    Public Class action_commandbars_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The subject is the collection Id OfficeCommandBarsType.Id() and the result is
            ' ObjectType.Id(), the same result type as the single bar.
            MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeCommandBarsType.Id() gives True, and OfficeCommandBarType.Id()
            ' for a single bar gives False.
            If accessor.prev.result.TypeId = OfficeCommandBarsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The collection object is the only input Execute uses. The resolver and scope
            ' arguments are never read.
            Dim parent As Object = accessor.prev.result.Obj

            ' If the stored collection is Nothing, the late-bound call raises before accessor is
            ' changed.
            Dim result As Object = parent.Parent()

            ' The generic wrapper replaces any earlier value in accessor.result.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the generic wrapper, so a caller cannot tell from the type alone that the
            ' value came from a command bars collection.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single CustomXML node, name "customxmlnode", resolving to a generic
    ''' object. The node collection is a separate type with its own action below.
    ''' </summary>
    Public Class action_customxmlnode_parent
        Inherits cyrevan.script.common.ElementResolverAction

        ''' <summary>
        ''' Apart from attributes, the base constructor gets only constants here, so every instance
        ''' of this action matches and wraps the same way.
        ''' </summary>
        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "customxmlnode", the subject is OfficeCustomXMLNodeType.Id() and the
            ' result is ObjectType.Id(). Keep the subject in step with the Id tested in CanHandle.
            MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A node collection recorded under OfficeCustomXMLNodesType.Id() fails here and is
            ' accepted by the next action.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The node object is read from the previous result. accessor.prev is never written in
            ' this method.
            Dim parent As Object = accessor.prev.result.Obj

            ' A node whose Parent property needs no arguments works. Otherwise the late-bound call
            ' throws at run time.
            Dim result As Object = parent.Parent()

            ' Whatever Parent returned, Nothing included, is wrapped generically.
            accessor.result = ObjectType.Result(result)
            ' After this line accessor reports a completed step holding the wrapped parent.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Matches the node collection only; a single node is rejected by CanHandle here. The
    ''' result is declared and wrapped as ObjectType.
    ''' </summary>
    Public Class action_customxmlnodes_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' This constructor is identical to the single node's except for the collection Id and
            ' the name "customxmlnodes".
            MyBase.New("customxmlnodes", attributes, OfficeCustomXMLNodesType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the plural Id passes, so each of the two node actions accepts exactly one of
            ' the two node Ids.
            If accessor.prev.result.TypeId = OfficeCustomXMLNodesType.Id() Then
                Return True
            End If
            ' Any other Id, the single node's included, returns False here without touching
            ' accessor.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The collection object is used as stored. No copy or conversion happens before the
            ' Parent call.
            Dim parent As Object = accessor.prev.result.Obj

            ' The member name is resolved at run time, so a rename of Parent in the object model
            ' shows up only when this line runs.
            Dim result As Object = parent.Parent()

            ' The result lands in the same accessor that carried the input, replacing its previous
            ' result value.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a CustomXML part, name "customxmlpart". The result is a generic object,
    ''' so nothing here gives it a more specific type.
    ''' </summary>
    Public Class action_customxmlpart_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "customxmlpart" and the subject is OfficeCustomXMLPartType.Id(). The
            ' result stays ObjectType.Id() to match ObjectType.Result in Execute.
            MyBase.New("customxmlpart", attributes, OfficeCustomXMLPartType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A parts collection recorded under OfficeCustomXMLPartsType.Id() is rejected here.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartType.Id() Then
                Return True
            End If
            ' The mismatch path is side-effect free, as in every CanHandle here.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Obj is whatever the previous step stored as the part.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = part P, this line yields P.Parent, typed only as Object.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(P.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The trace ends by returning that same wrapper to the caller.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parts collection counterpart of the action above, keyed on
    ''' OfficeCustomXMLPartsType.Id(). The result is wrapped as a generic object.
    ''' </summary>
    Public Class action_customxmlparts_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "customxmlparts", a different string from the single part's, and the
            ' subject is OfficeCustomXMLPartsType.Id().
            MyBase.New("customxmlparts", attributes, OfficeCustomXMLPartsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Exact comparison with the parts collection Id. A single part's Id returns False.
            If accessor.prev.result.TypeId = OfficeCustomXMLPartsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Input is taken only from accessor.prev.result. resolver, scope and context are
            ' unused.
            Dim parent As Object = accessor.prev.result.Obj

            ' A collection lacking a Parent member causes the late-bound call to throw here.
            Dim result As Object = parent.Parent()

            ' The generic wrapper is used here, as for the single part.
            accessor.result = ObjectType.Result(result)
            ' resolved goes True only on the path where no call above threw.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single prefix mapping, name "customxmlprefixmapping". The subject Id,
    ''' name string and CanHandle test all refer to OfficeCustomXMLPrefixMappingType.
    ''' </summary>
    Public Class action_customxmlprefixmapping_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Every string and Id here refers to the single prefix mapping type, and the result Id
            ' is the generic ObjectType.Id().
            MyBase.New("customxmlprefixmapping", attributes, OfficeCustomXMLPrefixMappingType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The mappings collection, OfficeCustomXMLPrefixMappingsType.Id(), fails this test and
            ' is accepted by the next action.
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The mapping object stored by the previous step is read without a type check.
            Dim parent As Object = accessor.prev.result.Obj

            ' A Parent value of Nothing is passed on as it is, as in the other actions.
            Dim result As Object = parent.Parent()

            ' ObjectType.Result receives the raw Parent value. Its outcome is what callers see in
            ' accessor.result.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The method result and accessor.result are the same wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Prefix mapping collection, matched only when the previous result was recorded under
    ''' OfficeCustomXMLPrefixMappingsType.Id(). The result is a generic object.
    ''' </summary>
    Public Class action_customxmlprefixmappings_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "customxmlprefixmappings" and the subject is
            ' OfficeCustomXMLPrefixMappingsType.Id(). Only the plural form separates it from the
            ' action above.
            MyBase.New("customxmlprefixmappings", attributes, OfficeCustomXMLPrefixMappingsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: the plural Id returns True, and OfficeCustomXMLPrefixMappingType.Id()
            ' returns False.
            If accessor.prev.result.TypeId = OfficeCustomXMLPrefixMappingsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Obj is the collection object from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Late binding means the compiler does not check that Parent exists on this
            ' collection, and the check happens here at run time.
            Dim result As Object = parent.Parent()

            ' The parent is wrapped generically, with result Id ObjectType.Id() as declared in the
            ' constructor.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The caller receives the wrapper, not the raw collection parent.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single CustomXML schema, name "customxmlschema", resolving to a
    ''' generic object.
    ''' </summary>
    Public Class action_customxmlschema_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "customxmlschema" and the subject is OfficeCustomXMLSchemaType.Id(). The
            ' schema collection uses a different Id and its own action.
            MyBase.New("customxmlschema", attributes, OfficeCustomXMLSchemaType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A schema collection recorded under OfficeCustomXMLSchemaCollectionType.Id() does not
            ' match here.
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The stored schema object is read directly. Nothing in this action looks at its
            ' run-time class.
            Dim parent As Object = accessor.prev.result.Obj

            ' If the schema object throws while reading Parent, the exception propagates with
            ' accessor unchanged.
            Dim result As Object = parent.Parent()

            ' The Parent value is wrapped generically and stored.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns what was just stored, so the method result and accessor agree.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Schema collection, whose type name ends in Collection rather than a plural s. It is
    ''' matched on OfficeCustomXMLSchemaCollectionType.Id() and resolves to a generic object.
    ''' </summary>
    Public Class action_customxmlschemacollection_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name string "customxmlschemacollection" must stay distinct from
            ' "customxmlschema" above, just as the two subject Ids are.
            MyBase.New("customxmlschemacollection", attributes, OfficeCustomXMLSchemaCollectionType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only OfficeCustomXMLSchemaCollectionType.Id() passes, and the single schema Id
            ' fails.
            If accessor.prev.result.TypeId = OfficeCustomXMLSchemaCollectionType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The collection object is taken as stored and used directly.
            Dim parent As Object = accessor.prev.result.Obj

            ' No argument is passed, so Parent is read as a plain property at run time.
            Dim result As Object = parent.Parent()

            ' The collection's parent is stored under the generic wrapper.
            accessor.result = ObjectType.Result(result)
            ' Setting resolved last keeps it False or unchanged whenever the wrap above fails.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for one validation error, name "customxmlvalidationerror". It uses the same
    ''' late-bound Parent read as the other actions, and the result is wrapped with
    ''' ObjectType.Result.
    ''' </summary>
    Public Class action_customxmlvalidationerror_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "customxmlvalidationerror" and the subject is
            ' OfficeCustomXMLValidationErrorType.Id(). The plural type has its own action.
            MyBase.New("customxmlvalidationerror", attributes, OfficeCustomXMLValidationErrorType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' An error collection recorded under OfficeCustomXMLValidationErrorsType.Id() fails
            ' this test.
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorType.Id() Then
                Return True
            End If
            ' Any mismatch returns False with no state change, leaving the element for another
            ' action's CanHandle.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The validation error object comes straight from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = error E, this line produces E.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(E.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is also the return value.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Validation error collection. Its Id differs from the single error above, so it needs a
    ''' separate action. The result is a generic object.
    ''' </summary>
    Public Class action_customxmlvalidationerrors_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "customxmlvalidationerrors" and the subject is
            ' OfficeCustomXMLValidationErrorsType.Id(). The result is declared as the generic
            ' type.
            MyBase.New("customxmlvalidationerrors", attributes, OfficeCustomXMLValidationErrorsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the collection Id matches here, and a single error's Id returns False.
            If accessor.prev.result.TypeId = OfficeCustomXMLValidationErrorsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Obj holds the error collection stored by the previous step.
            Dim parent As Object = accessor.prev.result.Obj

            ' A Nothing Obj makes this late-bound call fail before accessor is touched.
            Dim result As Object = parent.Parent()

            ' The value is wrapped generically, and no more specific Office wrapper is chosen.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The return value is the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single document inspector, name "documentinspector"; it resolves to a
    ''' generic object.
    ''' </summary>
    Public Class action_documentinspector_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "documentinspector", paired with OfficeDocumentInspectorType.Id() as
            ' subject and ObjectType.Id() as result.
            MyBase.New("documentinspector", attributes, OfficeDocumentInspectorType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The inspectors collection Id fails here and is accepted by the next action.
            If accessor.prev.result.TypeId = OfficeDocumentInspectorType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The inspector object is read from the previous result without conversion.
            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is resolved by name at run time on whatever object Obj holds.
            Dim result As Object = parent.Parent()

            ' The wrapper replaces any earlier accessor.result value.
            accessor.result = ObjectType.Result(result)
            ' resolved goes True only after the wrapper is stored.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Inspector collection. CanHandle rejects single inspectors, which have their own action.
    ''' The result is wrapped as ObjectType.
    ''' </summary>
    Public Class action_documentinspectors_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' This constructor is identical to the single inspector's apart from the plural name
            ' string and the collection Id.
            MyBase.New("documentinspectors", attributes, OfficeDocumentInspectorsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeDocumentInspectorsType.Id() gives True, and
            ' OfficeDocumentInspectorType.Id() gives False.
            If accessor.prev.result.TypeId = OfficeDocumentInspectorsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The collection object is used exactly as the previous step left it.
            Dim parent As Object = accessor.prev.result.Obj

            ' A missing Parent member on this object makes the late-bound call throw here.
            Dim result As Object = parent.Parent()

            ' The result is declared and wrapped with the same generic type, ObjectType.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The caller receives the same wrapper that accessor now holds.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for one document library version, name "documentlibraryversion", resolving
    ''' to a generic object.
    ''' </summary>
    Public Class action_documentlibraryversion_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "documentlibraryversion" and the subject is
            ' OfficeDocumentLibraryVersionType.Id(). Execute wraps with ObjectType.Result to match
            ' the declared result.
            MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A versions collection recorded under OfficeDocumentLibraryVersionsType.Id() fails
            ' here.
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Obj is the single version object from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The version's Parent is read late-bound, with no argument.
            Dim result As Object = parent.Parent()

            ' The Parent value is stored as a generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns that wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Version collection counterpart, keyed on OfficeDocumentLibraryVersionsType.Id(); the
    ''' result is wrapped with ObjectType.Result.
    ''' </summary>
    Public Class action_documentlibraryversions_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "documentlibraryversions" and the subject is the collection Id. The
            ' result type is the same as for the single version.
            MyBase.New("documentlibraryversions", attributes, OfficeDocumentLibraryVersionsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the plural Id passes, so a single version is never accepted here.
            If accessor.prev.result.TypeId = OfficeDocumentLibraryVersionsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The versions collection is taken from accessor.prev.result.Obj and never written
            ' back.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = collection V, this line yields V.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(V.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The same wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for the document property collection, name "documentproperties". Here the
    ''' collection comes before the single property, as it also does for meta properties. Each
    ''' action tests its own Id, so that order has no effect on matching.
    ''' </summary>
    Public Class action_documentproperties_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "documentproperties" and the subject is
            ' OfficeDocumentPropertiesType.Id(). The single property, below, uses a different Id.
            MyBase.New("documentproperties", attributes, OfficeDocumentPropertiesType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Exact match on the collection Id. A single property's Id fails here.
            If accessor.prev.result.TypeId = OfficeDocumentPropertiesType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The properties collection object is read as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' Because the call is late-bound, any object stored under this Id is asked for Parent,
            ' whatever its class.
            Dim result As Object = parent.Parent()

            ' The generic wrapper holds whatever Parent returned.
            accessor.result = ObjectType.Result(result)
            ' resolved is only ever set True here, never False, so a step that throws keeps
            ' whatever value it had before.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single document property, matched on OfficeDocumentPropertyType.Id() only; the result is
    ''' a generic object.
    ''' </summary>
    Public Class action_documentproperty_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "documentproperty" and the subject is OfficeDocumentPropertyType.Id(),
            ' the singular counterpart of the action above.
            MyBase.New("documentproperty", attributes, OfficeDocumentPropertyType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The collection Id OfficeDocumentPropertiesType.Id() returns False here.
            If accessor.prev.result.TypeId = OfficeDocumentPropertyType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The property object from the previous result is the sole input.
            Dim parent As Object = accessor.prev.result.Obj

            ' If Parent is missing or throws on this object, Execute exits here with accessor
            ' unchanged.
            Dim result As Object = parent.Parent()

            ' The Parent value is wrapped generically and stored.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The return value equals accessor.result.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a file dialog, name "filedialog", resolving to a generic object. Its
    ''' filters and selected items each have their own actions below.
    ''' </summary>
    Public Class action_filedialog_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "filedialog" and the subject is OfficeFileDialogType.Id(). The result is
            ' generic, and the filter and selected item types are matched by other actions.
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the dialog Id passes. Its filters and selected items carry other Ids and are
            ' rejected here.
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The dialog object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The dialog's Parent is read late-bound at run time.
            Dim result As Object = parent.Parent()

            ' The parent is wrapped with ObjectType.Result, matching the constructor's result Id.
            accessor.result = ObjectType.Result(result)
            ' resolved is set after the wrapper is stored.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single file dialog filter. The filter collection is matched by the next action, not this
    ''' one. The result is wrapped as ObjectType.
    ''' </summary>
    Public Class action_filedialogfilter_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "filedialogfilter" and the subject is OfficeFileDialogFilterType.Id(),
            ' distinct from the plural filters Id.
            MyBase.New("filedialogfilter", attributes, OfficeFileDialogFilterType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A filters collection recorded under OfficeFileDialogFiltersType.Id() returns False
            ' here.
            If accessor.prev.result.TypeId = OfficeFileDialogFilterType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The filter object is used as stored, with no check.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = filter F, this line returns F.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(F.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The trace ends by returning that wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Filter collection of a file dialog, keyed on OfficeFileDialogFiltersType.Id(); the
    ''' result is a generic object.
    ''' </summary>
    Public Class action_filedialogfilters_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "filedialogfilters", with the collection Id as subject and the generic
            ' result Id.
            MyBase.New("filedialogfilters", attributes, OfficeFileDialogFiltersType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeFileDialogFiltersType.Id() gives True, and
            ' OfficeFileDialogFilterType.Id() gives False.
            If accessor.prev.result.TypeId = OfficeFileDialogFiltersType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The filters collection is read from the previous result without modification.
            Dim parent As Object = accessor.prev.result.Obj

            ' The late-bound call throws if the collection exposes no Parent.
            Dim result As Object = parent.Parent()

            ' The wrapper is stored in accessor, replacing the old result.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Only the selected items collection is matched; this resolver has no action for a single
    ''' selected item. The result is wrapped as a generic object.
    ''' </summary>
    Public Class action_filedialogselecteditems_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "filedialogselecteditems" and the subject is
            ' OfficeFileDialogSelectedItemsType.Id(). The result is generic.
            MyBase.New("filedialogselecteditems", attributes, OfficeFileDialogSelectedItemsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the selected items collection Id is accepted.
            If accessor.prev.result.TypeId = OfficeFileDialogSelectedItemsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' Obj holds the selected items collection from the previous step.
            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is read with no argument on the collection object.
            Dim result As Object = parent.Parent()

            ' The Parent value goes into the generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The caller gets the wrapper that accessor also holds.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeFont2Type, name "font2"; it resolves to a generic object.
    ''' </summary>
    Public Class action_font2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "font2" and the subject is OfficeFont2Type.Id(). A bullet format or
            ' paragraph format recorded under its own Id does not reach this action.
            MyBase.New("font2", attributes, OfficeFont2Type.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Exact comparison with OfficeFont2Type.Id(). Any other text formatting Id returns
            ' False here.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The font object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The late-bound Parent read is done on the font object.
            Dim result As Object = parent.Parent()

            ' The font's parent is wrapped generically.
            accessor.result = ObjectType.Result(result)
            ' resolved is set only once the wrap is complete.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for the language settings object, name "languagesettings". No collection
    ''' counterpart is registered for it. The result is a generic object.
    ''' </summary>
    Public Class action_languagesettings_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "languagesettings" and the subject is OfficeLanguageSettingsType.Id().
            ' The result is declared as ObjectType.Id().
            MyBase.New("languagesettings", attributes, OfficeLanguageSettingsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the language settings Id passes.
            If accessor.prev.result.TypeId = OfficeLanguageSettingsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The settings object is used as stored by the previous step.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = settings L, this line yields L.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(L.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Meta property collection, name "metaproperties", registered before the single item. The
    ''' result is wrapped as ObjectType.
    ''' </summary>
    Public Class action_metaproperties_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "metaproperties" and the subject is the collection Id
            ' OfficeMetaPropertiesType.Id(). The result is generic.
            MyBase.New("metaproperties", attributes, OfficeMetaPropertiesType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A single meta property recorded under OfficeMetaPropertyType.Id() fails here and is
            ' accepted by the next action.
            If accessor.prev.result.TypeId = OfficeMetaPropertiesType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The collection object comes from accessor.prev.result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The run-time lookup of Parent on the collection decides success or an exception.
            Dim result As Object = parent.Parent()

            ' The Parent value is stored under the generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The return value equals accessor.result.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single meta property, matched only on OfficeMetaPropertyType.Id(); it resolves to a
    ''' generic object.
    ''' </summary>
    Public Class action_metaproperty_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "metaproperty" and the subject is OfficeMetaPropertyType.Id(), the
            ' singular form of the collection above.
            MyBase.New("metaproperty", attributes, OfficeMetaPropertyType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeMetaPropertyType.Id() gives True, and
            ' OfficeMetaPropertiesType.Id() gives False.
            If accessor.prev.result.TypeId = OfficeMetaPropertyType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The single meta property is read from the previous result without a check.
            Dim parent As Object = accessor.prev.result.Obj

            ' If Obj is Nothing, this line throws and accessor keeps its earlier values.
            Dim result As Object = parent.Parent()

            ' Whatever Parent returned, Nothing included, is wrapped generically.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeMsoEnvelopeType, name "msoenvelope"; the result is a generic
    ''' object.
    ''' </summary>
    Public Class action_msoenvelope_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "msoenvelope" and the subject is OfficeMsoEnvelopeType.Id(). The result
            ' is generic.
            MyBase.New("msoenvelope", attributes, OfficeMsoEnvelopeType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the envelope Id is accepted by this test.
            If accessor.prev.result.TypeId = OfficeMsoEnvelopeType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The envelope object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The envelope's Parent is resolved by name at run time.
            Dim result As Object = parent.Parent()

            ' The value is wrapped with ObjectType.Result, as declared in the constructor.
            accessor.result = ObjectType.Result(result)
            ' resolved is set after a successful wrap and never on a failed one.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single ODSO column, name "odsocolumn", resolving to a generic object.
    ''' </summary>
    Public Class action_odsocolumn_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "odsocolumn" and the subject is OfficeODSOColumnType.Id(). The plural
            ' type has its own action next.
            MyBase.New("odsocolumn", attributes, OfficeODSOColumnType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A columns collection recorded under OfficeODSOColumnsType.Id() fails here.
            If accessor.prev.result.TypeId = OfficeODSOColumnType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The column object is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = column C, this line produces C.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(C.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' ODSO column collection, keyed on OfficeODSOColumnsType.Id(); a single column is rejected
    ''' here. The result is a generic object.
    ''' </summary>
    Public Class action_odsocolumns_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "odsocolumns" and the subject is the collection Id, with the generic
            ' result type.
            MyBase.New("odsocolumns", attributes, OfficeODSOColumnsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the plural Id passes.
            If accessor.prev.result.TypeId = OfficeODSOColumnsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The collection object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The late-bound Parent call throws on a collection without that member.
            Dim result As Object = parent.Parent()

            ' The parent is stored as a generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the same wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single ODSO filter, name "odsofilter"; the result is wrapped with
    ''' ObjectType.Result.
    ''' </summary>
    Public Class action_odsofilter_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "odsofilter" and the subject is OfficeODSOFilterType.Id(). The filters
            ' collection is a separate action.
            MyBase.New("odsofilter", attributes, OfficeODSOFilterType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' OfficeODSOFiltersType.Id() returns False here. Only the single filter matches.
            If accessor.prev.result.TypeId = OfficeODSOFilterType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The filter object is read as the previous step stored it.
            Dim parent As Object = accessor.prev.result.Obj

            ' The filter's Parent is read at run time with no argument.
            Dim result As Object = parent.Parent()

            ' The value from Parent is wrapped generically.
            accessor.result = ObjectType.Result(result)
            ' resolved goes True only after the stored wrapper is in place.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' ODSO filter collection; CanHandle accepts only OfficeODSOFiltersType.Id(). The result is
    ''' a generic object.
    ''' </summary>
    Public Class action_odsofilters_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "odsofilters" and the subject is the collection Id. The result is the
            ' generic type.
            MyBase.New("odsofilters", attributes, OfficeODSOFiltersType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeODSOFiltersType.Id() gives True, and OfficeODSOFilterType.Id()
            ' gives False.
            If accessor.prev.result.TypeId = OfficeODSOFiltersType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The filters collection is taken from accessor.prev.result.
            Dim parent As Object = accessor.prev.result.Obj

            ' A missing Parent member makes this line throw, leaving accessor unchanged.
            Dim result As Object = parent.Parent()

            ' The wrapper holds whatever Parent returned.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeOfficeThemeType, registered under the name "officetheme",
    ''' resolving to a generic object. The theme color, effect and font types have their own
    ''' actions further down.
    ''' </summary>
    Public Class action_officetheme_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "officetheme" and the subject is OfficeOfficeThemeType.Id(). The doubled
            ' "Office" in the type name is kept as it stands.
            MyBase.New("officetheme", attributes, OfficeOfficeThemeType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the theme's own Id passes. The theme color, effect and font Ids are rejected
            ' here.
            If accessor.prev.result.TypeId = OfficeOfficeThemeType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The theme object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = theme T, this line yields T.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(T.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned to the caller.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeParagraphFormat2Type, name "paragraphformat2"; the result is a
    ''' generic object.
    ''' </summary>
    Public Class action_paragraphformat2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "paragraphformat2" and the subject is OfficeParagraphFormat2Type.Id().
            ' The result is generic.
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Exact match on the paragraph format Id. The font and bullet format Ids fail here.
            If accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The paragraph format object is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' The late-bound Parent read on the paragraph format object.
            Dim result As Object = parent.Parent()

            ' The parent is stored under the generic wrapper.
            accessor.result = ObjectType.Result(result)
            ' resolved is set only after the wrapper is stored.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficePermissionType, name "permission". The per-user permission type is
    ''' separate, with its own action at the end of this file.
    ''' </summary>
    Public Class action_permission_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "permission" and the subject is OfficePermissionType.Id(). The user
            ' permission type is matched by the last action in this file.
            MyBase.New("permission", attributes, OfficePermissionType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' An element recorded under OfficeUserPermissionType.Id() does not pass here.
            If accessor.prev.result.TypeId = OfficePermissionType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The permission object comes from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is resolved at run time on whatever object was stored.
            Dim result As Object = parent.Parent()

            ' The value is wrapped generically and stored.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single policy item, name "policyitem", resolving to a generic object.
    ''' </summary>
    Public Class action_policyitem_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "policyitem" and the subject is OfficePolicyItemType.Id(). The result is
            ' the generic type.
            MyBase.New("policyitem", attributes, OfficePolicyItemType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the policy item Id passes. The server policy Id is accepted by its own action.
            If accessor.prev.result.TypeId = OfficePolicyItemType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The policy item object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = item I, this line yields I.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(I.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The same wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeRuler2Type, name "ruler2". Its levels have their own item and
    ''' collection actions next. The result is a generic object.
    ''' </summary>
    Public Class action_ruler2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "ruler2" and the subject is OfficeRuler2Type.Id(). The ruler level Ids
            ' belong to the next two actions.
            MyBase.New("ruler2", attributes, OfficeRuler2Type.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The ruler level and ruler levels Ids return False here.
            If accessor.prev.result.TypeId = OfficeRuler2Type.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The ruler object is read as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' The ruler's Parent is read late-bound, with no argument.
            Dim result As Object = parent.Parent()

            ' The parent is wrapped generically.
            accessor.result = ObjectType.Result(result)
            ' resolved is set after the wrap, so a throw above leaves it unchanged.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single ruler level, keyed on OfficeRulerLevel2Type.Id(); the result is wrapped as
    ''' ObjectType.
    ''' </summary>
    Public Class action_rulerlevel2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "rulerlevel2" and the subject is OfficeRulerLevel2Type.Id(). Note the
            ' singular "level" against the plural "levels" below.
            MyBase.New("rulerlevel2", attributes, OfficeRulerLevel2Type.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeRulerLevel2Type.Id() gives True, and OfficeRulerLevels2Type.Id()
            ' gives False.
            If accessor.prev.result.TypeId = OfficeRulerLevel2Type.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The single level object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' If this level object has no Parent member, the late-bound call throws here.
            Dim result As Object = parent.Parent()

            ' The level's parent is stored as a generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Ruler level collection. CanHandle rejects a single level, which the action above takes.
    ''' The result is a generic object.
    ''' </summary>
    Public Class action_rulerlevels2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "rulerlevels2" and the subject is the collection Id. The result is
            ' generic.
            MyBase.New("rulerlevels2", attributes, OfficeRulerLevels2Type.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the plural levels Id passes this test.
            If accessor.prev.result.TypeId = OfficeRulerLevels2Type.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The levels collection comes from accessor.prev.result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = levels collection R, this line yields R.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(R.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeServerPolicyType, name "serverpolicy"; it resolves to a generic
    ''' object.
    ''' </summary>
    Public Class action_serverpolicy_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "serverpolicy" and the subject is OfficeServerPolicyType.Id(). The
            ' result is generic.
            MyBase.New("serverpolicy", attributes, OfficeServerPolicyType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the server policy Id matches. A policy item is rejected.
            If accessor.prev.result.TypeId = OfficeServerPolicyType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The server policy object is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is resolved at run time on the stored object.
            Dim result As Object = parent.Parent()

            ' The value is wrapped with ObjectType.Result.
            accessor.result = ObjectType.Result(result)
            ' resolved is set only after a completed wrap.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for the shared workspace itself, name "sharedworkspace". Its files, folders,
    ''' links, members and tasks each have an item action and a collection action below, eleven
    ''' actions in all with this one.
    ''' </summary>
    Public Class action_sharedworkspace_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspace" and the subject is OfficeSharedWorkspaceType.Id().
            ' Each of its member types is matched by a different action below.
            MyBase.New("sharedworkspace", attributes, OfficeSharedWorkspaceType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The file, folder, link, member and task Ids, singular or plural, all return False
            ' here.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The workspace object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The workspace's Parent is read late-bound.
            Dim result As Object = parent.Parent()

            ' The parent is stored under the generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single shared workspace file, matched on OfficeSharedWorkspaceFileType.Id(); the result
    ''' is a generic object.
    ''' </summary>
    Public Class action_sharedworkspacefile_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacefile" and the subject is the single file Id. The result
            ' is generic.
            MyBase.New("sharedworkspacefile", attributes, OfficeSharedWorkspaceFileType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The files collection Id returns False here.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFileType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The file object is used as stored by the previous step.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = file F, this line yields F.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(F.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Shared workspace file collection; a single file is rejected here. The result is wrapped
    ''' with ObjectType.Result.
    ''' </summary>
    Public Class action_sharedworkspacefiles_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacefiles" and the subject is the files collection Id.
            MyBase.New("sharedworkspacefiles", attributes, OfficeSharedWorkspaceFilesType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeSharedWorkspaceFilesType.Id() gives True, and the single file Id
            ' gives False.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFilesType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The files collection is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' A missing Parent member on the collection throws here before any state change.
            Dim result As Object = parent.Parent()

            ' The parent is wrapped generically and stored.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The return value is the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single shared workspace folder, name "sharedworkspacefolder"; it resolves to a generic
    ''' object.
    ''' </summary>
    Public Class action_sharedworkspacefolder_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacefolder" and the subject is the single folder Id. The
            ' result is generic.
            MyBase.New("sharedworkspacefolder", attributes, OfficeSharedWorkspaceFolderType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the single folder Id passes. The folders collection is rejected.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFolderType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The folder object is read as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' The folder's Parent is read at run time with no argument.
            Dim result As Object = parent.Parent()

            ' The value from Parent is stored as a generic wrapper.
            accessor.result = ObjectType.Result(result)
            ' resolved is set after the wrapper is in place.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Folder collection counterpart, keyed on OfficeSharedWorkspaceFoldersType.Id(); the
    ''' result is a generic object.
    ''' </summary>
    Public Class action_sharedworkspacefolders_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacefolders" and the subject is the folders collection Id.
            MyBase.New("sharedworkspacefolders", attributes, OfficeSharedWorkspaceFoldersType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A single folder's Id returns False here.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceFoldersType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The folders collection comes from accessor.prev.result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = folders collection D, this line yields D.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(D.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single shared workspace link, name "sharedworkspacelink"; the result is wrapped as
    ''' ObjectType.
    ''' </summary>
    Public Class action_sharedworkspacelink_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacelink" and the subject is the single link Id. The result
            ' is generic.
            MyBase.New("sharedworkspacelink", attributes, OfficeSharedWorkspaceLinkType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The links collection Id returns False here.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinkType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The link object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The late-bound Parent read throws if Obj is Nothing.
            Dim result As Object = parent.Parent()

            ' The parent is wrapped generically.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Link collection; only OfficeSharedWorkspaceLinksType.Id() passes CanHandle. The result
    ''' is a generic object.
    ''' </summary>
    Public Class action_sharedworkspacelinks_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacelinks" and the subject is the links collection Id.
            MyBase.New("sharedworkspacelinks", attributes, OfficeSharedWorkspaceLinksType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: the plural links Id gives True, and the single link Id gives False.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceLinksType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The links collection is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is resolved by name on the collection at run time.
            Dim result As Object = parent.Parent()

            ' The parent is stored as a generic wrapper.
            accessor.result = ObjectType.Result(result)
            ' resolved is set only after the wrap completes.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single shared workspace member, name "sharedworkspacemember"; it resolves to a generic
    ''' object.
    ''' </summary>
    Public Class action_sharedworkspacemember_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacemember" and the subject is the single member Id. The
            ' result is generic.
            MyBase.New("sharedworkspacemember", attributes, OfficeSharedWorkspaceMemberType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the single member Id passes. The members collection is rejected.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMemberType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The member object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = member M, this line yields M.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(M.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Member collection counterpart, matched on OfficeSharedWorkspaceMembersType.Id() only;
    ''' the result is wrapped with ObjectType.Result.
    ''' </summary>
    Public Class action_sharedworkspacemembers_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacemembers" and the subject is the members collection Id.
            MyBase.New("sharedworkspacemembers", attributes, OfficeSharedWorkspaceMembersType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A single member's Id returns False here.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceMembersType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The members collection comes from accessor.prev.result.
            Dim parent As Object = accessor.prev.result.Obj

            ' A collection without Parent throws on this line, and accessor stays unchanged.
            Dim result As Object = parent.Parent()

            ' The parent is wrapped generically.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' The return value is the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single shared workspace task, name "sharedworkspacetask"; the result is a generic
    ''' object.
    ''' </summary>
    Public Class action_sharedworkspacetask_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacetask" and the subject is the single task Id. The result
            ' is generic.
            MyBase.New("sharedworkspacetask", attributes, OfficeSharedWorkspaceTaskType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The tasks collection Id returns False here.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTaskType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The task object is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' The task's Parent is read late-bound with no argument.
            Dim result As Object = parent.Parent()

            ' The value from Parent is stored under the generic wrapper.
            accessor.result = ObjectType.Result(result)
            ' resolved is set after the wrapper is stored.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Task collection, the last of the shared workspace actions; a single task is rejected by
    ''' CanHandle here. The result is a generic object.
    ''' </summary>
    Public Class action_sharedworkspacetasks_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sharedworkspacetasks" and the subject is the tasks collection Id. The
            ' result is generic.
            MyBase.New("sharedworkspacetasks", attributes, OfficeSharedWorkspaceTasksType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: the plural tasks Id gives True, and the single task Id gives False.
            If accessor.prev.result.TypeId = OfficeSharedWorkspaceTasksType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The tasks collection is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = tasks collection K, this line yields K.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(K.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single signature, name "signature". The signature set has its own
    ''' action next. The result is wrapped as ObjectType.
    ''' </summary>
    Public Class action_signature_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "signature" and the subject is OfficeSignatureType.Id(). The result is
            ' the generic type.
            MyBase.New("signature", attributes, OfficeSignatureType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The signature set Id returns False here. Only a single signature matches.
            If accessor.prev.result.TypeId = OfficeSignatureType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The signature object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is resolved on the signature at run time.
            Dim result As Object = parent.Parent()

            ' The parent is stored as a generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeSignatureSetType, name "signatureset"; a single signature is
    ''' rejected here. It resolves to a generic object.
    ''' </summary>
    Public Class action_signatureset_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "signatureset" and the subject is OfficeSignatureSetType.Id(). The
            ' result is generic.
            MyBase.New("signatureset", attributes, OfficeSignatureSetType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeSignatureSetType.Id() gives True, and OfficeSignatureType.Id()
            ' gives False.
            If accessor.prev.result.TypeId = OfficeSignatureSetType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The signature set is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' A Nothing Obj makes this late-bound call throw before accessor changes.
            Dim result As Object = parent.Parent()

            ' Whatever Parent returned is wrapped generically.
            accessor.result = ObjectType.Result(result)
            ' resolved is set only after the wrap.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeSyncType, name "sync"; the result is a generic object.
    ''' </summary>
    Public Class action_sync_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "sync" and the subject is OfficeSyncType.Id(). The result is generic.
            MyBase.New("sync", attributes, OfficeSyncType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the sync Id passes this exact comparison.
            If accessor.prev.result.TypeId = OfficeSyncType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The sync object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = sync object S, this line yields S.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(S.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single tab stop, OfficeTabStop2Type, name "tabstop2". The collection follows as a
    ''' separate action. The result is a generic object.
    ''' </summary>
    Public Class action_tabstop2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "tabstop2" and the subject is OfficeTabStop2Type.Id(). The plural tab
            ' stops type is matched next.
            MyBase.New("tabstop2", attributes, OfficeTabStop2Type.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' OfficeTabStops2Type.Id() returns False here.
            If accessor.prev.result.TypeId = OfficeTabStop2Type.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The tab stop object is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' The tab stop's Parent is read late-bound with no argument.
            Dim result As Object = parent.Parent()

            ' The parent is stored under the generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Tab stop collection, keyed on OfficeTabStops2Type.Id(); the result is wrapped with
    ''' ObjectType.Result.
    ''' </summary>
    Public Class action_tabstops2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "tabstops2" and the subject is the tab stops collection Id.
            MyBase.New("tabstops2", attributes, OfficeTabStops2Type.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeTabStops2Type.Id() gives True, and OfficeTabStop2Type.Id() gives
            ' False.
            If accessor.prev.result.TypeId = OfficeTabStops2Type.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The collection object comes from accessor.prev.result.
            Dim parent As Object = accessor.prev.result.Obj

            ' A collection without Parent throws here, leaving accessor unchanged.
            Dim result As Object = parent.Parent()

            ' The parent is wrapped generically.
            accessor.result = ObjectType.Result(result)
            ' resolved is set after the wrapper is stored.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for OfficeTextRange2Type, name "textrange2"; it resolves to a generic
    ''' object.
    ''' </summary>
    Public Class action_textrange2_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "textrange2" and the subject is OfficeTextRange2Type.Id(). The result is
            ' generic.
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the text range Id passes. Font and paragraph format Ids are matched elsewhere.
            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The text range object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = range T, this line yields T.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(T.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for a single theme color, name "themecolor". The color scheme is a different
    ''' type with its own action next. The result is a generic object.
    ''' </summary>
    Public Class action_themecolor_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "themecolor" and the subject is OfficeThemeColorType.Id(). The result is
            ' generic.
            MyBase.New("themecolor", attributes, OfficeThemeColorType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' The theme color scheme Id returns False here.
            If accessor.prev.result.TypeId = OfficeThemeColorType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The theme color object is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is resolved on the color object at run time.
            Dim result As Object = parent.Parent()

            ' The parent is stored as a generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Theme color scheme, keyed on OfficeThemeColorSchemeType.Id(); the result is wrapped as
    ''' ObjectType.
    ''' </summary>
    Public Class action_themecolorscheme_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "themecolorscheme" and the subject is the scheme Id. The result is the
            ' generic type.
            MyBase.New("themecolorscheme", attributes, OfficeThemeColorSchemeType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeThemeColorSchemeType.Id() gives True, and
            ' OfficeThemeColorType.Id() gives False.
            If accessor.prev.result.TypeId = OfficeThemeColorSchemeType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The color scheme object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' A missing Parent member throws on this line.
            Dim result As Object = parent.Parent()

            ' The scheme's parent is wrapped generically.
            accessor.result = ObjectType.Result(result)
            ' resolved is set only after the wrap.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Parent step for the theme effect scheme, name "themeeffectscheme"; it resolves to a
    ''' generic object.
    ''' </summary>
    Public Class action_themeeffectscheme_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "themeeffectscheme" and the subject is OfficeThemeEffectSchemeType.Id().
            ' The result is generic.
            MyBase.New("themeeffectscheme", attributes, OfficeThemeEffectSchemeType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the effect scheme Id passes. The color and font scheme Ids fail.
            If accessor.prev.result.TypeId = OfficeThemeEffectSchemeType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The effect scheme object is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = scheme E, this line yields E.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(E.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Single theme font, name "themefont". The fonts collection and the font scheme are
    ''' separate types with actions of their own. The result is a generic object.
    ''' </summary>
    Public Class action_themefont_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "themefont" and the subject is OfficeThemeFontType.Id(). The result is
            ' generic.
            MyBase.New("themefont", attributes, OfficeThemeFontType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' OfficeThemeFontsType.Id() and OfficeThemeFontSchemeType.Id() both return False here.
            If accessor.prev.result.TypeId = OfficeThemeFontType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The theme font object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' The font's Parent is read late-bound with no argument.
            Dim result As Object = parent.Parent()

            ' The parent is stored under the generic wrapper.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' Returns the stored wrapper.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Theme fonts collection, matched only on OfficeThemeFontsType.Id(); the result is wrapped
    ''' with ObjectType.Result.
    ''' </summary>
    Public Class action_themefonts_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "themefonts" and the subject is the fonts collection Id.
            MyBase.New("themefonts", attributes, OfficeThemeFontsType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Worked case: OfficeThemeFontsType.Id() gives True, and OfficeThemeFontType.Id()
            ' gives False.
            If accessor.prev.result.TypeId = OfficeThemeFontsType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The fonts collection comes from accessor.prev.result.
            Dim parent As Object = accessor.prev.result.Obj

            ' A Nothing Obj makes this line throw before accessor is written.
            Dim result As Object = parent.Parent()

            ' The parent is wrapped generically.
            accessor.result = ObjectType.Result(result)
            ' resolved is set after the wrapper is stored.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Theme font scheme, name "themefontscheme", distinct from both theme font types above. It
    ''' resolves to a generic object.
    ''' </summary>
    Public Class action_themefontscheme_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "themefontscheme" and the subject is OfficeThemeFontSchemeType.Id(). The
            ' result is generic.
            MyBase.New("themefontscheme", attributes, OfficeThemeFontSchemeType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Only the font scheme Id passes. Both theme font Ids are rejected.
            If accessor.prev.result.TypeId = OfficeThemeFontSchemeType.Id() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The font scheme object is used as stored.
            Dim parent As Object = accessor.prev.result.Obj

            ' Trace: with Obj = scheme S, this line yields S.Parent.
            Dim result As Object = parent.Parent()

            ' Continuing the trace, accessor.result becomes ObjectType.Result(S.Parent).
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            ' That wrapper is returned.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' The last action in this file, for OfficeUserPermissionType, name "userpermission",
    ''' separate from the permission action above. The result is a generic object.
    ''' </summary>
    Public Class action_userpermission_parent
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' The name is "userpermission" and the subject is OfficeUserPermissionType.Id(). The
            ' result is generic, as for the permission action.
            MyBase.New("userpermission", attributes, OfficeUserPermissionType.Id(), ObjectType.Id())
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' OfficePermissionType.Id() returns False here. Only the per-user Id matches.
            If accessor.prev.result.TypeId = OfficeUserPermissionType.Id() Then
                Return True
            End If
            ' As in all 71 actions in this file, a mismatch returns False and writes nothing.
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            ' The user permission object is read from the previous result.
            Dim parent As Object = accessor.prev.result.Obj

            ' Parent is resolved on the stored object at run time. A missing member throws here.
            Dim result As Object = parent.Parent()

            ' This action is one of 66 in this file that wrap with ObjectType.Result. The other 5
            ' are the command bar control actions, which wrap with OfficeCommandBarType.Result.
            accessor.result = ObjectType.Result(result)
            ' resolved is set only after the wrapper is stored.
            accessor.resolved = True

            ' The caller receives the same wrapper that accessor.result now holds.
            Return accessor.result
        End Function

    End Class

End Class
