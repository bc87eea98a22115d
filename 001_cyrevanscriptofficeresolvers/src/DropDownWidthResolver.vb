' Lets scripts read and assign DropDownWidth on a command bar combo box, handled as an integer.
' The class is exported through MEF as an IElementResolver. Its metadata pairs the combo box
' subject type with the integer result type, and InitializeMetadata adds one nested action.
' CanHandle requires that the previous step produced a combo box. Execute then either writes the
' script value, when accessor.isSettingValue is set, or reads and wraps the current width. Both
' paths flag the accessor resolved and return its result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class DropDownWidthResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.dropdownwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return DropDownWidthResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "dropdownwidth"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The one action is keyed "commandbarcombobox", the only subject this resolver accepts.
        Dim actioncommandbarcombobox As New action_commandbarcombobox_dropdownwidth(0)
        Me._actions.Add(actioncommandbarcombobox)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DropDownWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarComboBoxType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Class action_commandbarcombobox_dropdownwidth
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared. accessor.prev has to be
            ' non-null here.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                'set DropDownWidth value
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim targetObj As Object = accessor.prev.result.Obj
                ' The integer reaches this point as text. For example, an IntegerVal of 120
                ' becomes "120" through CStr before it passes through ScriptUtils.UndoubleQuotes,
                ' so the late-bound assignment receives a String.
                targetObj.DropDownWidth = value
                ' A set yields the original combo box result, not the new width, so chained access
                ' continues on the control.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get DropDownWidth value
                Dim targetObj As Object = accessor.prev.result.Obj
                Dim result As Object = targetObj.DropDownWidth
                ' The Object read late-bound goes directly into IntegerType.Result.
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
