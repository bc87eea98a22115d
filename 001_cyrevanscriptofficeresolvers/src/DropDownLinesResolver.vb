' Lets scripts read and assign DropDownLines on a command bar combo box. The value is exposed as
' an integer. The class is exported through MEF as an IElementResolver, and InitializeMetadata
' registers the one nested action. Once CanHandle sees a combo box result from the previous step,
' Execute picks a path from accessor.isSettingValue. The set path writes the script's integer into
' the property and keeps the combo box as the result. The get path wraps the current value as an
' integer result. Either way the accessor is marked resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class DropDownLinesResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.dropdownlines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return DropDownLinesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "dropdownlines"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' The single action is keyed "commandbarcombobox", matching SubjectTypeIds, with an
        ' integer result type.
        Dim actioncommandbarcombobox As New action_commandbarcombobox_dropdownlines(0)
        Me._actions.Add(actioncommandbarcombobox)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DropDownLines"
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

    Public Class action_commandbarcombobox_dropdownlines
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Depends on accessor.prev.result having been filled in by the preceding step.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                'set DropDownLines value
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim targetObj As Object = accessor.prev.result.Obj
                ' The integer was turned into text before this point: an IntegerVal of 8 becomes
                ' "8" through CStr and then passes through ScriptUtils.UndoubleQuotes. A String is
                ' therefore assigned late-bound to the property.
                targetObj.DropDownLines = value
                ' After a set, the result stays the combo box itself so that further member access
                ' applies to the same control.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get DropDownLines value
                Dim targetObj As Object = accessor.prev.result.Obj
                Dim result As Object = targetObj.DropDownLines
                ' The late-bound value is passed as Object straight to IntegerType.Result, with no
                ' explicit cast.
                accessor.result = IntegerType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
