' Lets scripts read or switch the ShowTotals flag of a list object as a boolean, using one
' registered action for the list object type. CanHandle accepts only list object results. Execute
' then writes the flag and returns the list object, or reads it and returns a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class ShowTotalsResolver
    Inherits AbstractExcelResolver

    Public Class action_listobject_showtotals
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The type id check is the only guard before Execute touches ShowTotals on Obj.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Setting writes the boolean taken from BooleanVal and keeps the list object as the
            ' accessor result, so the expression still refers to the table after the assignment.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowTotals = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Getting wraps the current flag with BooleanType.Result so the value carries the
                ' boolean type id.
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowTotals
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_listobject_showtotals(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowTotals"
        End Get
    End Property

    ''' <summary>
    ''' Only the list object type id is listed, which matches the one action added in
    ''' InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showtotals"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showtotals"
        End Get
    End Property
End Class
