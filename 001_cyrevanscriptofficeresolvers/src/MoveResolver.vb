' Exposes a script-level Move operation for five Office subject types: command bar buttons, combo
' boxes, generic controls, popups and data source objects. Each nested action's CanHandle checks
' that the value produced by the previous accessor step carries its subject type id. Its Execute
' then forwards zero, one or two parsed script parameters to that object's Move and stores the
' wrapped return value on the accessor. InitializeMetadata builds one instance of each action with
' its declared parameters and adds it to _actions. The Name, Id, TypeId, SubjectTypeIds and
' ResultTypeIds properties describe the resolver to its host.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container importing that contract discovers it without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MoveResolver
    Inherits AbstractOfficeResolver
   
    ''' <summary>
    ''' Handles Move on a command bar button. The base constructor receives a subject key, the
    ''' attributes, the subject type id and the result type id. The result is typed as a generic
    ''' command bar control rather than a button.
    ''' </summary>
    Public Class action_commandbarbutton_move
        Inherits ElementResolverAction
       
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, OfficeCommandBarControlType.Id)
        End Sub
        
        ''' <summary>
        ''' Matches purely on the type id of the previous step's result and ignores the resolver,
        ''' scope and context arguments. A button subject lands here and not in the generic control
        ''' action below.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarButtonType.id) Then
                Return True
            End If
            Return False
        End Function
    
        ''' <summary>
        ''' Dispatches on the number of script parameters. With none, Move is called bare; with one
        ''' or two, each is first run through ScriptUtils.ParseAccessorParam and passed
        ''' positionally. For example, a call with Bar and Before reaches the third branch and
        ''' becomes obj.Move(param1, param2). With any other count no branch runs, resolved is not
        ''' set, and whatever accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Move()
                ' The return value is wrapped as a command bar control so later steps in the chain
                ' dispatch on that type id; resolved marks this step as handled.
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                ' Move receives the value produced by ParseAccessorParam, not the raw accessor
                ' parameter.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = obj.Move(param1)
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has2Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = obj.Move(param1, param2)
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True           
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same pattern as the button action, but selected when the previous result is a combo box; its
    ''' Move result is likewise wrapped as a command bar control.
    ''' </summary>
    Public Class action_commandbarcombobox_move
        Inherits ElementResolverAction
       
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, OfficeCommandBarControlType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.id) Then
                Return True
            End If
            Return False
        End Function
    
        ''' <summary>
        ''' Same branch structure as the button action: zero, one or two parsed parameters reach
        ''' Move, and other counts leave the accessor unchanged.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Move()
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = obj.Move(param1)
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has2Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = obj.Move(param1, param2)
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True           
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Covers the generic command bar control type, whose subject and result type ids are the same,
    ''' so a moved control can feed straight into another control-level call.
    ''' </summary>
    Public Class action_commandbarcontrol_move
        Inherits ElementResolverAction
       
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, OfficeCommandBarControlType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarControlType.id) Then
                Return True
            End If
            Return False
        End Function
    
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Move()
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = obj.Move(param1)
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has2Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = obj.Move(param1, param2)
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True           
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Selected when the previous result is a popup; the popup's Move return value is wrapped as a
    ''' command bar control, like the other command bar actions.
    ''' </summary>
    Public Class action_commandbarpopup_move
        Inherits ElementResolverAction
       
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, OfficeCommandBarControlType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarPopupType.id) Then
                Return True
            End If
            Return False
        End Function
    
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has0Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.Move()
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = obj.Move(param1)
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has2Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = obj.Move(param1, param2)
                accessor.result = OfficeCommandBarControlType.Result(result)
                accessor.resolved = True           
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Unlike the command bar actions, this one has no zero-parameter branch and types its result
    ''' as an integer.
    ''' </summary>
    Public Class action_officedatasourceobject_move
        Inherits ElementResolverAction
       
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, IntegerType.Id)
        End Sub
        
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.id) Then
                Return True
            End If
            Return False
        End Function
    
        ''' <summary>
        ''' Needs one or two parameters; with zero or more than two, no branch runs and the
        ''' accessor's existing result is returned without being marked resolved. The metadata
        ''' declares MsoMoveRow first and RowNbr second, the same order in which param1 and param2
        ''' reach Move.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.Has1Params) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = obj.Move(param1)
                ' Move's return value is wrapped with IntegerType.Result, so later steps see an
                ' integer rather than the data source object.
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has2Params()) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = obj.Move(param1, param2)
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True           
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Creates one action per subject type, attaches its declared parameters and appends it to
    ''' _actions. Each action's parameters are added in the same order Execute forwards param1 and
    ''' param2 to Move.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarbutton_move_0 = New action_commandbarbutton_move(ResolverActionAttributes.None)
        ' Both command bar parameters, Bar then Before, are declared with ObjectType; the same
        ' pair is repeated for each of the four command bar actions.
        Dim action_commandbarbutton_move_0_param_0 = New ElementResolverParameter("Bar", ObjectType.Id, False)
        action_commandbarbutton_move_0.Add(action_commandbarbutton_move_0_param_0)
        Dim action_commandbarbutton_move_0_param_1 = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_commandbarbutton_move_0.Add(action_commandbarbutton_move_0_param_1)
        _actions.Add(action_commandbarbutton_move_0)
        Dim action_commandbarcombobox_move_0 = New action_commandbarcombobox_move(ResolverActionAttributes.None)
        Dim action_commandbarcombobox_move_0_param_0 = New ElementResolverParameter("Bar", ObjectType.Id, False)
        action_commandbarcombobox_move_0.Add(action_commandbarcombobox_move_0_param_0)
        Dim action_commandbarcombobox_move_0_param_1 = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_commandbarcombobox_move_0.Add(action_commandbarcombobox_move_0_param_1)
        _actions.Add(action_commandbarcombobox_move_0)
        Dim action_commandbarcontrol_move_0 = New action_commandbarcontrol_move(ResolverActionAttributes.None)
        Dim action_commandbarcontrol_move_0_param_0 = New ElementResolverParameter("Bar", ObjectType.Id, False)
        action_commandbarcontrol_move_0.Add(action_commandbarcontrol_move_0_param_0)
        Dim action_commandbarcontrol_move_0_param_1 = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_commandbarcontrol_move_0.Add(action_commandbarcontrol_move_0_param_1)
        _actions.Add(action_commandbarcontrol_move_0)
        Dim action_commandbarpopup_move_0 = New action_commandbarpopup_move(ResolverActionAttributes.None)
        Dim action_commandbarpopup_move_0_param_0 = New ElementResolverParameter("Bar", ObjectType.Id, False)
        action_commandbarpopup_move_0.Add(action_commandbarpopup_move_0_param_0)
        Dim action_commandbarpopup_move_0_param_1 = New ElementResolverParameter("Before", ObjectType.Id, False)
        action_commandbarpopup_move_0.Add(action_commandbarpopup_move_0_param_1)
        _actions.Add(action_commandbarpopup_move_0)
        Dim action_officedatasourceobject_move_0 = New action_officedatasourceobject_move(ResolverActionAttributes.None)
        ' The data source action is the only one here whose parameters are not ObjectType: an
        ' MsoMoveRow-typed value followed by an integer RowNbr.
        Dim action_officedatasourceobject_move_0_param_0 = New ElementResolverParameter("MsoMoveRow", OfficeMsoMoveRowType.Id, False)
        action_officedatasourceobject_move_0.Add(action_officedatasourceobject_move_0_param_0)
        Dim action_officedatasourceobject_move_0_param_1 = New ElementResolverParameter("RowNbr", IntegerType.Id, False)
        action_officedatasourceobject_move_0.Add(action_officedatasourceobject_move_0_param_1)
        _actions.Add(action_officedatasourceobject_move_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Move"
        End Get
    End Property
    ''' <summary>
    ''' Comma-joined list of the five subject type ids, in step with the subject type id that each
    ''' nested action passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id + "," + OfficeOfficeDataSourceObjectType.Id
        End Get
    End Property
    ''' <summary>
    ''' Only two distinct result types exist: the four command bar actions produce a command bar
    ''' control and the data source action an integer.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeCommandBarControlType.Id + "," + IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared identifier, also returned by the instance TypeId, so it can be read without creating
    ''' a resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "office.move"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "move"
        End Get
    End Property
End Class
