' Exposes the CheckboxState property of an Excel smart tag action to scripts, both as a value to
' read and as a target for assignment. The resolver registers one parameterless action, and
' CanHandle accepts it only for elements that follow a smart tag action. Execute then writes or
' reads the state, depending on whether the accessor is assigning.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CheckboxStateResolver
    Inherits AbstractExcelResolver

#Region "Resolver Definition"

    ''' <summary>
    ''' With no declared parameters, the action depends only on the previous result and on whether a
    ''' value is being assigned.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_smarttagaction_checkboxstate(0)
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CheckboxState"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSmartTagActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.checkboxstate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CheckboxStateResolver.Id
        End Get
    End Property

#End Region

#Region "Resolution"

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "checkboxstate"
        End Get
    End Property

    Public Class action_smarttagaction_checkboxstate
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching is by the type id string alone, so any result tagged with
            ' ExcelSmartTagActionType.Id qualifies.
            If accessor.prev.Result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment passes value.BooleanVal through UndoubleQuotes before storing it. It then
            ' keeps the smart tag action as the result instead of the stored value.
            If accessor.isSettingValue Then
                Dim param0 = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.Result.Obj
                subject.CheckboxState = param0
                accessor.Result = accessor.prev.Result
                accessor.Resolved = True
            Else
                Dim subject = accessor.prev.Result.Obj
                Dim value = subject.CheckboxState
                ' A read produces a BooleanType result, which is the type ResultTypeIds
                ' advertises.
                accessor.Result = BooleanType.Result(value)
                accessor.Resolved = True
            End If
            Return accessor.Result
        End Function
    End Class

#End Region

End Class
