' Reads or writes the radio-group selection of an Excel smart tag action from a script. The single
' registered action serves both directions: Execute checks accessor.isSettingValue and either
' assigns a value taken from accessor.value or reads the current selection. A read wraps the value
' as an IntegerType result. A write leaves the previous step's smart tag action as the result, so
' the chain stays on that object. CanHandle admits the action only when the previous result is a
' smart tag action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class RadioGroupSelectionResolver
    Inherits AbstractExcelResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim action_smarttagaction_radiogroupselection As New action_smarttagaction_radiogroupselection(ResolverActionAttributes.None)

        _actions.Add(action_smarttagaction_radiogroupselection)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RadioGroupSelection"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSmartTagActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer is the declared result for reads; on a write the actual result is the smart
            ' tag action itself.
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
    Get
        Return "excel.radiogroupselection"
    End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
    Get
        Return Id
    End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "radiogroupselection"
        End Get
    End Property

#End Region

#Region "SmartTagAction RadioGroupSelection action"
    Public Class action_smarttagaction_radiogroupselection
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same check covers both the get and the set path, since direction is decided only
            ' inside Execute.
            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The integer in accessor.value.IntegerVal is turned into text with CStr, so 2
                ' becomes "2". That text is then passed through ScriptUtils.UndoubleQuotes before
                ' it is assigned.
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))

                Dim prevObj = accessor.prev.result.Obj
                prevObj.RadioGroupSelection = value

                ' The previous result is reused rather than wrapped anew, so a set step yields the
                ' smart tag action object instead of an integer.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj

                Dim h = obj.RadioGroupSelection

                ' On the read path the value is wrapped as an IntegerType result, matching
                ' ResultTypeIds.
                accessor.result = IntegerType.Result(h)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class
#End Region

End Class
