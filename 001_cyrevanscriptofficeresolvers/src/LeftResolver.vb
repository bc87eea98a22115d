' Resolves the script member Left on Office command bars and on four kinds of command bar control,
' and returns the position as an integer. The class is exported through MEF as an
' IElementResolver. InitializeMetadata registers one nested action for each subject type in
' _actions. At run time, each action's CanHandle compares the type id of the previous link's
' result with its own subject type. The matching action's Execute then reads Left from the wrapped
' object by late binding and stores the wrapped result on the accessor. Only the command bar
' action also supports assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a container compose this class wherever IElementResolver parts are
''' imported.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class LeftResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers one action for each subject type. Each subject type here must also appear in
    ''' SubjectTypeIds, so adding another control type means adding both an action here and its id
    ''' there.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'commandBar.Left
        Dim action As New action_commandbar_left(0)
        _actions.Add(action)
        'commandBarButtonType.Left
        Dim action2 As New action_commandbarbutton_left(0)
        _actions.Add(action2)
        'commandBarComboBoxType.Left
        Dim action3 As New action_commandbarcombobox_left(0)
        _actions.Add(action3)
        'commandBarControlType.Left
        Dim action4 As New action_commandbarcontrol_left(0)
        _actions.Add(action4)
        'commandBarPopupType.Left
        Dim action5 As New action_commandbarpopup_left(0)
        _actions.Add(action5)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Left"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the five subject type ids, one for each action registered in
    ''' InitializeMetadata. For example, a previous result typed OfficeCommandBarPopupType.Id
    ''' appears in this list and is matched only by action_commandbarpopup_left.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarType.Id & "," & _
                   OfficeCommandBarButtonType.Id & "," & _
                   OfficeCommandBarComboBoxType.Id & "," & _
                   OfficeCommandBarControlType.Id & "," & _
                   OfficeCommandBarPopupType.Id
        End Get
    End Property

    ''' <summary>
    ''' Every read produces an integer-typed result; the command bar setter instead returns the
    ''' subject itself.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shadows hides any base member named Id, so this shared key can be read without an instance.
    ''' TypeId returns the same string, so instance and type lookups agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "office.left"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "left"
        End Get
    End Property

    ''' <summary>
    ''' Handles Left on a command bar. It is the only action in this resolver that checks for
    ''' assignment.
    ''' </summary>
    Public Class action_commandbar_left
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the subject type it accepts and the integer result type to the base action,
            ' matching the resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Matches only on the type id carried by the previous link's result, not on the
            ' runtime .NET type of the wrapped object.
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' Assignment path: the new value is taken from the accessor's IntegerVal, passed
            ' through ScriptUtils.UndoubleQuotes and held as a String. Late binding converts it
            ' when Left is written, and a value that cannot convert raises at run time.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim prevValue As Object = accessor.prev.result.Obj

                prevValue.Left = value

                ' The result of an assignment is the command bar itself, not the new position, so
                ' a following link still works on the command bar.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevValue As Object = accessor.prev.result.Obj

                ' prevValue is typed Object, so Left is looked up at run time. An object without
                ' that member throws MissingMemberException here.
                Dim value As Object = prevValue.Left
                ' The raw Object from the read is handed to IntegerType.Result for wrapping, with
                ' no local conversion.
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarbutton_left
        Inherits ElementResolverAction
        ''' <summary>
        ''' Same shape as the command bar action, but the subject type is a command bar button.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Unlike action_commandbar_left, this action does not test isSettingValue, so Execute
        ''' always reads the current Left.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevValue As Object = accessor.prev.result.Obj

            Dim value As Object = prevValue.Left
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcombobox_left
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Read-only like the button action: there is no isSettingValue branch, so the combo box's
        ''' Left is always read.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevValue As Object = accessor.prev.result.Obj

            Dim value As Object = prevValue.Left
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarcontrol_left
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always reads Left from a generic command bar control, whatever the accessor's
        ''' isSettingValue flag says.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevValue As Object = accessor.prev.result.Obj

            Dim value As Object = prevValue.Left
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Class action_commandbarpopup_left
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Always reads Left from a popup control; the result is wrapped as an integer in the same
        ''' way as the other read-only actions.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim prevValue As Object = accessor.prev.result.Obj

            Dim value As Object = prevValue.Left
            accessor.result = IntegerType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
