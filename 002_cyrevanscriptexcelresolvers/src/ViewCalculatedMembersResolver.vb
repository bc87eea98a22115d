' Lets scripts read and assign the ViewCalculatedMembers flag of an Excel pivot table. A single
' action, registered with both getter and setter attributes, handles both directions and chooses
' between them on accessor.isSettingValue. A read wraps the current value as a boolean result. A
' write assigns the script value and leaves the pivot table itself as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolver for Excel ViewCalculatedMembers element
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ViewCalculatedMembersResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The getter and setter flags are combined with a bitwise Or into one attributes value, so
        ' one action object serves both reads and writes.
        Dim acc = New action_pivottable_viewcalculatedmembers(ResolverActionAttributes.getter Or ResolverActionAttributes.setter)
        _actions.Add(acc)
    End Sub

    Public Class action_pivottable_viewcalculatedmembers
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then


                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                'setting value

                Dim obj = accessor.prev.result.Obj
                obj.ViewCalculatedMembers = v

                ' After a write, the result is the pivot table rather than the assigned flag, so
                ' anything chained after the assignment still operates on the pivot table.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'getting value
                Dim obj = accessor.prev.result.Obj
                Dim r = obj.ViewCalculatedMembers

                ' On a read, the raw value is wrapped as a BooleanType result, which matches the
                ' single id declared in ResultTypeIds.
                accessor.result = BooleanType.Result(r)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ViewCalculatedMembers"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Evaluates to "excel.viewcalculatedmembers", the string TypeId also returns.
            Return "excel." & "viewcalculatedmembers"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "viewcalculatedmembers"
        End Get
    End Property
End Class
