' Lets scripts read and assign the Boolean TransitionFormEntry member of an Excel worksheet. MEF
' exports the class as an IElementResolver, and InitializeMetadata registers one action. That
' action requires a worksheet as the previous result, then branches on accessor.isSettingValue. A
' set stores the script's Boolean and returns the worksheet wrapper. A get returns the current
' value through BooleanType.Result.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class TransitionFormEntryResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheet_transitionformentry = New action_worksheet_transitionformentry(0)
        _actions.Add(action_worksheet_transitionformentry)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Name matches the member accessed on the worksheet object,
            ' objpart.TransitionFormEntry.
            Return "TransitionFormEntry"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.transitionformentry"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "transitionformentry"
        End Get
    End Property

    Public Class action_worksheet_transitionformentry : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is the same worksheet check that TransitionExpEvalResolver makes, so both
            ' actions accept the same preceding results. Which of them runs is not decided in this
            ' method.
            If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' BooleanVal goes through ScriptUtils.UndoubleQuotes before assignment, matching
                ' the other Boolean setters.
                Dim valueAny = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim objpart = accessor.prev.result.Obj
                objpart.TransitionFormEntry = valueAny
                ' A set keeps the worksheet wrapper as the result, not the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objpart = (accessor.prev.result.Obj)
                Dim obj = objpart.TransitionFormEntry
                ' A get wraps TransitionFormEntry as a BooleanType result, which matches
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
