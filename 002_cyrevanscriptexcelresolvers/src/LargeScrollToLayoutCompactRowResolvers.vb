' Three script resolvers, each exported through MEF as an IElementResolver, map a script member
' onto the same-named member of the object produced by the previous step of an element chain.
' LargeScroll takes an Excel pane or window as its subject and forwards up to four positional
' arguments to that object's LargeScroll call. It wraps the return value as a generic object
' result. LayoutBlankLine and LayoutCompactRow take a pivot field and read or write the Boolean
' property. In each resolver InitializeMetadata registers nested actions into _actions, and each
' action's CanHandle matches the previous result's type id against its own subject type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container importing that contract can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class LargeScrollResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Registers one action per subject type, pane first and window second, each with four
    ''' parameter descriptions in the order Down, Up, ToRight, ToLeft. That order must stay in step
    ''' with Execute, which binds param1 to Down, param2 to Up, param3 to ToRight and param4 to
    ''' ToLeft purely by position.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pane_largescroll = New action_pane_largescroll(0)
        Dim LargeScroll_param0_Down = New ElementResolverParameter("Down", ObjectType.Id,False)
        action_pane_largescroll.Add(LargeScroll_param0_Down)
        Dim LargeScroll_param1_Up = New ElementResolverParameter("Up", ObjectType.Id,False)
        action_pane_largescroll.Add(LargeScroll_param1_Up)
        Dim LargeScroll_param2_ToRight = New ElementResolverParameter("ToRight", ObjectType.Id,False)
        action_pane_largescroll.Add(LargeScroll_param2_ToRight)
        Dim LargeScroll_param3_ToLeft = New ElementResolverParameter("ToLeft", ObjectType.Id,False)
        action_pane_largescroll.Add(LargeScroll_param3_ToLeft)
        _actions.Add(action_pane_largescroll)
        ' The window action repeats the pane action's parameter list exactly, so both subjects
        ' accept the same argument shapes.
        Dim action_window_largescroll = New action_window_largescroll(0)
        Dim LargeScroll_window_param0_Down = New ElementResolverParameter("Down", ObjectType.Id,False)
        action_window_largescroll.Add(LargeScroll_window_param0_Down)
        Dim LargeScroll_window_param1_Up = New ElementResolverParameter("Up", ObjectType.Id,False)
        action_window_largescroll.Add(LargeScroll_window_param1_Up)
        Dim LargeScroll_window_param2_ToRight = New ElementResolverParameter("ToRight", ObjectType.Id,False)
        action_window_largescroll.Add(LargeScroll_window_param2_ToRight)
        Dim LargeScroll_window_param3_ToLeft = New ElementResolverParameter("ToLeft", ObjectType.Id,False)
        action_window_largescroll.Add(LargeScroll_window_param3_ToLeft)
        _actions.Add(action_window_largescroll)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LargeScroll"
        End Get
    End Property
    ''' <summary>
    ''' Comma-joined list of the two subject type ids, matching the two actions registered in
    ''' InitializeMetadata; supporting another subject type needs both an id here and a matching
    ''' action there.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return  ExcelPaneType.Id  & "," & ExcelWindowType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id 
        End Get
    End Property
    ''' <summary>
    ''' Shared so other code can name this resolver's id without an instance; TypeId below returns
    ''' the same string.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id() As String 
        Get
            Return "excel.largescroll"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "largescroll"
        End Get
    End Property


    ''' <summary>
    ''' Handles LargeScroll when the chain's previous result is a pane.
    ''' </summary>
    Public Class action_pane_largescroll
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only a previous result whose type id equals the pane type id; a window result is
        ''' rejected here and instead satisfies the check in action_window_largescroll.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPaneType.Id  Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Picks a branch by argument count and passes the parsed arguments positionally, leaving
        ''' trailing ones out of the call. For example, two script arguments reach the Has2Params
        ''' branch and become LargeScroll(first, second), binding Down and Up while ToRight and
        ''' ToLeft are omitted. With five or more arguments no branch matches, resolved stays unset
        ''' and the accessor's existing result is returned unchanged.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then 
                Dim prevObj = accessor.prev.result.Obj
                Dim myobj = prevObj.LargeScroll( )
                ' Whatever LargeScroll returns is wrapped as a generic object result, consistent
                ' with ResultTypeIds.
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1_Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim myobj = prevObj.LargeScroll( param1_Down )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1_Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2_Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim myobj = prevObj.LargeScroll( param1_Down,param2_Up )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1_Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2_Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3_ToRight = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim myobj = prevObj.LargeScroll( param1_Down,param2_Up,param3_ToRight )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1_Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2_Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3_ToRight = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4_ToLeft = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim myobj = prevObj.LargeScroll( param1_Down,param2_Up,param3_ToRight,param4_ToLeft )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles LargeScroll when the previous result is a window; it differs from the pane action
    ''' only in the subject type it is built with and checks.
    ''' </summary>
    Public Class action_window_largescroll
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only a previous result whose type id equals the window type id, the counterpart
        ''' of the pane action's check.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id  Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Mirrors the pane action's Execute branch for branch, so a change to argument handling in
        ''' one should be made in the other as well.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.Has0Params Then 
                Dim prevObj = accessor.prev.result.Obj
                Dim myobj = prevObj.LargeScroll( )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1_Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim myobj = prevObj.LargeScroll( param1_Down )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1_Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2_Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim myobj = prevObj.LargeScroll( param1_Down,param2_Up )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1_Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2_Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3_ToRight = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim myobj = prevObj.LargeScroll( param1_Down,param2_Up,param3_ToRight )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1_Down = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2_Up = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3_ToRight = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4_ToLeft = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim myobj = prevObj.LargeScroll( param1_Down,param2_Up,param3_ToRight,param4_ToLeft )
                accessor.result = ObjectType.Result(myobj) 
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class LayoutBlankLineResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Registers a single pivot-field action with no declared parameters; Execute only reads or
    ''' assigns the property.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_layoutblankline = New action_pivotfield_layoutblankline(0)
        _actions.Add(action_pivotfield_layoutblankline)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LayoutBlankLine"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return  ExcelPivotFieldType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id 
        End Get
    End Property
    Public Overloads Shared ReadOnly Property Id() As String 
        Get
            Return "excel.layoutblankline"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "layoutblankline"
        End Get
    End Property


    Public Class action_pivotfield_layoutblankline 
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only a previous result typed as a pivot field, the sole subject listed in
        ''' SubjectTypeIds.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id  Then Return True
            Return False
        End Function
        ''' <summary>
        ''' The mode is decided by isSettingValue: a write takes the accessor's Boolean value,
        ''' strips surrounding double quotes into a string and assigns it, while a read wraps the
        ''' property in a Boolean result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim prevObj = accessor.prev.result.Obj
                prevObj.LayoutBlankLine = value
                ' After a write the result is the previous pivot field result rather than a
                ' Boolean, so the next step in the chain still works on the pivot field.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj
                Dim myobj = prevObj.LayoutBlankLine
                accessor.result = BooleanType.Result(myobj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class LayoutCompactRowResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Same shape as LayoutBlankLineResolver: one pivot-field action and no declared parameters.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_layoutcompactrow = New action_pivotfield_layoutcompactrow(0)
        _actions.Add(action_pivotfield_layoutcompactrow)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LayoutCompactRow"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return  ExcelPivotFieldType.Id 
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id 
        End Get
    End Property
    Public Overloads Shared ReadOnly Property Id() As String 
        Get
            Return "excel.layoutcompactrow"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "layoutcompactrow"
        End Get
    End Property


    Public Class action_pivotfield_layoutcompactrow 
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id  Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Same read/write split as the LayoutBlankLine action, differing only in the property it
        ''' touches.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim prevObj = accessor.prev.result.Obj
                prevObj.LayoutCompactRow = value
                ' On a write the pivot field result is handed on, so the Boolean result type
                ' declared in ResultTypeIds applies only to reads.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevObj = accessor.prev.result.Obj
                Dim myobj = prevObj.LayoutCompactRow
                accessor.result = BooleanType.Result(myobj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
