' Exposes the DataOption member of a sort field object to scripts, both for reading and for
' assignment. MEF exports the class as an IElementResolver, and InitializeMetadata registers its
' single action. That action's CanHandle accepts a step only when the previous step's result
' carries the sort field type id. Execute then branches on whether the accessor is assigning, and
' both branches mark the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DataOptionResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()

        ' The two type ids given to the action match SubjectTypeIds and ResultTypeIds below, so
        ' the registered action and the resolver's advertised types agree.
        Dim action_sortfield_dataoption As New action_sortfield_dataoption(ResolverActionAttributes.None)
        _actions.Add(action_sortfield_dataoption)

    End Sub

    Public Class action_sortfield_dataoption
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, ExcelXlSortDataOptionType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSortFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment returns the previous result rather than the new value, so a chained step
            ' keeps working on the same sort field. Reading wraps the DataOption value in the sort
            ' data option result type.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj As Object = accessor.prev.result.Obj
                ' obj is typed Object, so this assignment is resolved by late binding at run time.
                ' The raw script value is first passed through ScriptUtils.UndoubleQuotes.
                obj.DataOption = value
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim value As Object = obj.DataOption
                accessor.result = ExcelXlSortDataOptionType.Result(value)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataOption"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSortFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSortDataOptionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.dataoption"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return DataOptionResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dataoption"
        End Get
    End Property

End Class
