' Lets scripts read and assign the ServerBased flag of an Excel pivot field. The class is exported
' through MEF and registers one action. That action's CanHandle requires the previous element to
' be a pivot field. Its Execute branches on accessor.isSettingValue. An assignment writes the
' value and keeps the pivot field as the chain's result. A read wraps the current flag as a
' boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ServerBasedResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action is the only entry the resolver adds to _actions, with no attribute flags.
        Dim action1 As New action_pivotfield_serverbased(ResolverActionAttributes.None)
        _actions.Add(action1)
    End Sub

    Public Class action_pivotfield_serverbased : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Returns True only when the previous element resolved to a pivot field.
        ''' </summary>
        Public Overrides Function [CanHandle](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then

                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then ' set value case
                ' For an assignment, the value comes from accessor.value.BooleanVal and passes
                ' through ScriptUtils.UndoubleQuotes before being written to the pivot field.
                Dim param = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subObj = accessor.prev.result.Obj
                subObj.ServerBased = param

                ' After a set, the step's result is the pivot field itself, not the boolean. A
                ' chain that assigns ServerBased therefore still holds the same pivot-field result
                ' afterwards.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else ' get value case
                Dim subObj = accessor.prev.result.Obj
                ' For a read, the current flag is wrapped as a BooleanType result, matching
                ' ResultTypeIds.
                Dim propVal = subObj.ServerBased
                Dim result = BooleanType.Result(propVal)

                accessor.result = result
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ServerBased"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns this shared Id.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.serverbased"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "serverbased"
        End Get
    End Property
End Class
