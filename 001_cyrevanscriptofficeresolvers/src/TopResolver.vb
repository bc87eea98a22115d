' Exposes the Top position of Office command bars and their controls to the script engine as an
' integer element. The resolver is exported through MEF as an IElementResolver and, in
' InitializeMetadata, registers one nested action per subject type. Each action's CanHandle tests
' the type id of the previous element in the accessor chain. Its Execute then reads Top from that
' element's object, stores an IntegerType result on the accessor and marks it resolved. Only the
' command bar action also accepts assignments, and it returns the command bar itself so the chain
' continues on the same subject.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves Top
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TopResolver

    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Registers the five actions, one for each id listed in SubjectTypeIds. Adding a subject type
    ''' means adding its id there and a matching action here, so the two stay in step.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim act1 As New action_commandbar_top(ResolverActionAttributes.None)
        _actions.Add(act1)

        Dim act2 As New action_commandbarbutton_top(ResolverActionAttributes.None)
        _actions.Add(act2)

        Dim act3 As New action_commandbarcombobox_top(ResolverActionAttributes.None)
        _actions.Add(act3)

        Dim act4 As New action_commandbarcontrol_top(ResolverActionAttributes.None)
        _actions.Add(act4)

        Dim act5 As New action_commandbarpopup_top(ResolverActionAttributes.None)
        _actions.Add(act5)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Top"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-separated list of the five subject type ids, one per action registered in
            ' InitializeMetadata, with no spaces between ids.
            Return (OfficeCommandBarType.Id + "," + OfficeCommandBarButtonType.Id + "," + OfficeCommandBarComboBoxType.Id _
                        + "," + OfficeCommandBarControlType.Id + "," + OfficeCommandBarPopupType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The read paths all produce IntegerType results. The command bar assignment path
            ' instead returns its subject, so the result is not an integer in that case.
            Return (IntegerType.Id)
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the resolver's id can be used without an instance; TypeId returns the same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.top"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return ("top")
        End Get
    End Property

    Public Class action_commandbar_top
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the label "commandbar", the attributes, the command bar type id as subject
            ' and the integer type id as result to the base action.
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only when the element before this one in the chain resolved to a command
            ' bar. The other four actions use the same test with their own type id.
            If accessor.prev.result.TypeId = OfficeCommandBarType.Id Then
                Return (True)
            End If
            Return (False)
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment path: the IntegerVal of the accessor's value goes through
            ' ScriptUtils.UndoubleQuotes into a String, and that String is assigned to Top.
            If accessor.isSettingValue = True Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                With accessor.prev.result.Obj
                    .Top = v
                End With
                ' An assignment yields the command bar itself rather than the new Top, so a
                ' following member in the chain applies to the same bar.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Read path: the current Top is wrapped as an IntegerType result. For example, a
                ' bar at Top 120 yields an integer result holding 120.
                With accessor.prev.result.Obj
                    Dim propval = .Top
                    accessor.result = IntegerType.Result(propval)
                    accessor.resolved = True
                End With
            End If
            ' Returns the object just stored in accessor.result, so callers can use either the
            ' return value or the accessor.
            Return (accessor.result)

        End Function

    End Class

    Public Class action_commandbarbutton_top
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarbutton", attributes, OfficeCommandBarButtonType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarButtonType.Id Then
                Return (True)
            End If
            Return (False)
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute has no setting branch; it reads Top and marks the accessor resolved whether
            ' or not a value is being set.
            With accessor.prev.result.Obj
                Dim propval = .Top
                accessor.result = IntegerType.Result(propval)
                accessor.resolved = True
            End With
            Return (accessor.result)

        End Function

    End Class

    Public Class action_commandbarcombobox_top
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return (True)
            End If
            Return (False)
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same read-only handling as the button action, applied to combo box subjects.
            With accessor.prev.result.Obj
                Dim propval = .Top
                accessor.result = IntegerType.Result(propval)
                accessor.resolved = True
            End With
            Return (accessor.result)

        End Function

    End Class

    Public Class action_commandbarcontrol_top
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcontrol", attributes, OfficeCommandBarControlType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarControlType.Id Then
                Return (True)
            End If
            Return (False)
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same read-only handling, applied to generic command bar control subjects.
            With accessor.prev.result.Obj
                Dim propval = .Top
                accessor.result = IntegerType.Result(propval)
                accessor.resolved = True
            End With
            Return (accessor.result)

        End Function

    End Class

    Public Class action_commandbarpopup_top
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarpopup", attributes, OfficeCommandBarPopupType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeCommandBarPopupType.Id Then
                Return (True)
            End If
            Return (False)
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same read-only handling, applied to popup subjects; this is the last of the five
            ' actions registered.
            With accessor.prev.result.Obj
                Dim propval = .Top
                accessor.result = IntegerType.Result(propval)
                accessor.resolved = True
            End With
            Return (accessor.result)

        End Function

    End Class

End Class
