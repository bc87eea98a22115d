' Gives scripts a HelpContextId element that reads or writes the HelpContextId property of objects
' typed as command bar buttons, combo boxes, controls and popups. The resolver supplies metadata
' and, in InitializeMetadata, adds one nested action per subject type to the inherited _actions
' list. When the previous step's result has an action's type id, that action's Execute assigns the
' script value to HelpContextId or reads it as an integer result. After a set, the subject object
' stays the current result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
''' <summary>
''' MEF export under the IElementResolver contract so a composition container can find this
''' resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class HelpContextIdResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Four actions with Nothing attributes, one for each id in SubjectTypeIds; unlike
    ''' HeightResolver there is none for command bars or custom task panes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim buttonAction As New action_commandbarbutton_helpcontextid(Nothing)
        _actions.Add(buttonAction)

        Dim comboBoxAction As New action_commandbarcombobox_helpcontextid(Nothing)
        _actions.Add(comboBoxAction)

        Dim controlAction As New action_commandbarcontrol_helpcontextid(Nothing)
        _actions.Add(controlAction)

        Dim popupAction As New action_commandbarpopup_helpcontextid(Nothing)
        _actions.Add(popupAction)


    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "HelpContextId"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined ids of the four subject types; it must agree with the actions added in
    ''' InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarButtonType.Id & "," & OfficeCommandBarComboBoxType.Id & "," & OfficeCommandBarControlType.Id & "," & OfficeCommandBarPopupType.Id


        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id


        End Get
    End Property

    ''' <summary>
    ''' Shared id, also returned by TypeId for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.helpcontextid"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "helpcontextid"
        End Get
    End Property

    ''' <summary>
    ''' Button action; the base constructor receives the label, attributes, subject type id and
    ''' integer result type id.
    ''' </summary>
    Public Class action_commandbarbutton_helpcontextid
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Selected only when the previous result's type id equals the button id exactly.
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then

                ' The value from IntegerVal is passed through UndoubleQuotes and kept as a String
                ' before it is assigned to HelpContextId.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)

                Dim obj = accessor.prev.result.Obj

                obj.HelpContextId = v

                ' The result becomes the button itself, not the written id, so chained steps keep
                ' the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.HelpContextId


                ' The read value is wrapped by IntegerType.Result so the result is tagged with the
                ' integer type id.
                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


    ''' <summary>
    ''' Combo box variant; only the label and the checked type id differ from the button action.
    ''' </summary>
    Public Class action_commandbarcombobox_helpcontextid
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

                obj.HelpContextId = v

                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.HelpContextId


                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


    ''' <summary>
    ''' Control variant; the equality test means results tagged as buttons, combo boxes or popups
    ''' never reach this action.
    ''' </summary>
    Public Class action_commandbarcontrol_helpcontextid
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

                obj.HelpContextId = v

                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.HelpContextId


                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


    ''' <summary>
    ''' Popup variant, the last of the four actions registered in InitializeMetadata.
    ''' </summary>
    Public Class action_commandbarpopup_helpcontextid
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

                ' Assigns the String produced above to the popup's HelpContextId.
                obj.HelpContextId = v

                accessor.result = accessor.prev.result
                accessor.resolved = True


            Else

                Dim obj = accessor.prev.result.Obj

                Dim o1 = obj.HelpContextId


                ' Returns the popup's HelpContextId wrapped as an integer result and marks the
                ' accessor resolved.
                accessor.result = IntegerType.Result(o1)
                accessor.resolved = True

            End If

            Return accessor.result


        End Function


    End Class


End Class
