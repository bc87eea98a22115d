' Gives scripts a Height element that reads or writes the Height property of objects typed as
' Office command bars, command bar buttons, combo boxes, controls, popups and custom task panes.
' The resolver itself holds only metadata: name, subject and result type ids, and image key.
' InitializeMetadata fills the inherited _actions list with one nested action per subject type. An
' action's CanHandle picks it when the previous step's result carries its subject type id. Its
' Execute then either assigns the script value to that object's Height or reads Height back as an
' integer result, and in both cases marks the accessor resolved.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container importing that contract can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class HeightResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Adds six actions, each built with Nothing for its attributes, one for each type id that
    ''' SubjectTypeIds lists and in the same order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim commandBarAction As New action_commandbar_height(Nothing)
        _actions.Add(commandBarAction)

        Dim buttonAction As New action_commandbarbutton_height(Nothing)
        _actions.Add(buttonAction)

        Dim comboBoxAction As New action_commandbarcombobox_height(Nothing)
        _actions.Add(comboBoxAction)

        Dim controlAction As New action_commandbarcontrol_height(Nothing)
        _actions.Add(controlAction)

        Dim popupAction As New action_commandbarpopup_height(Nothing)
        _actions.Add(popupAction)

        Dim taskPaneAction As New action_customtaskpane_height(Nothing)
        _actions.Add(taskPaneAction)


    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Height"
        End Get
    End Property

    ''' <summary>
    ''' Joins the six subject type ids with commas and no spaces; a type added here also needs a
    ''' matching action in InitializeMetadata, since only those actions' CanHandle checks accept a
    ''' subject in this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarType.Id & "," & OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarPopupType.Id & "," & OfficeCustomTaskPaneType.Id


        End Get
    End Property


    ''' <summary>
    ''' A single result type; every action below also passes IntegerType.Id to its base constructor
    ''' and wraps what it reads through IntegerType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id


        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be used without an instance; TypeId returns this same value for an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.height"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "height"
        End Get
    End Property

    ''' <summary>
    ''' Handles Height on command bars; the base constructor receives a label, the attributes, the
    ''' subject type id and the integer result type id.
    ''' </summary>
    Public Class action_commandbar_height
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Matches by exact equality of the previous step's result type id, so it needs
        ''' accessor.prev and its result to be set before it is called.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then

                ' The incoming value is taken from IntegerVal, passed through
                ' ScriptUtils.UndoubleQuotes and held as a String, and that string is what the
                ' assignment below receives.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)

                Dim obj = accessor.prev.result.Obj

                obj.Height = v

                ' After a set, the result is the subject object itself rather than the new height,
                ' so a following step in the chain keeps working on the same command bar.
                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.Height


                ' The raw Height value is wrapped by IntegerType.Result, so later steps see a
                ' result tagged with the integer type id.
                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


    ''' <summary>
    ''' Same get/set logic as the command bar action, but selected only for results tagged with the
    ''' command bar button type id.
    ''' </summary>
    Public Class action_commandbarbutton_height
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then

                ' The value again comes from IntegerVal through UndoubleQuotes as a String before
                ' it is assigned to Height.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)

                Dim obj = accessor.prev.result.Obj

                obj.Height = v

                ' Returning the previous result keeps the button as the current subject after a
                ' set.
                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.Height


                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


    ''' <summary>
    ''' Combo box variant; apart from the label and the type id it checks, the body matches the
    ''' other actions.
    ''' </summary>
    Public Class action_commandbarcombobox_height
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then

                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)

                Dim obj = accessor.prev.result.Obj

                obj.Height = v

                ' A set yields the combo box itself, not the height that was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.Height


                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


    ''' <summary>
    ''' Control variant; because CanHandle tests equality, a result tagged with the button, combo
    ''' box or popup id is not picked up here even if the underlying object is also a control.
    ''' </summary>
    Public Class action_commandbarcontrol_height
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then

                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)

                Dim obj = accessor.prev.result.Obj

                obj.Height = v

                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.Height


                ' A read marks the accessor resolved with the integer-wrapped Height; the setter
                ' branch is not taken when isSettingValue is False.
                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


    ''' <summary>
    ''' Popup variant, matched only by the popup type id.
    ''' </summary>
    Public Class action_commandbarpopup_height
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then

                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)

                Dim obj = accessor.prev.result.Obj

                obj.Height = v

                ' As with the other setters, the popup stays the current result so chained access
                ' continues on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.Height


                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


    ''' <summary>
    ''' Custom task pane variant, the only action here whose subject is not a command bar type.
    ''' </summary>
    Public Class action_customtaskpane_height
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("customtaskpane", attributes, OfficeCustomTaskPaneType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeCustomTaskPaneType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then

                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)

                Dim obj = accessor.prev.result.Obj

                ' The String produced above is assigned to the task pane's Height.
                obj.Height = v

                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.Height


                ' Reads Height from the task pane and returns it wrapped as an integer result.
                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


End Class
