' Lets scripts read and set the ShowTableStyleLastColumn flag on list objects and pivot tables as
' a boolean, and MEF exports the class as an IElementResolver. InitializeMetadata registers one
' action for each subject type. An action's CanHandle accepts only when the previous element's
' result carries that action's type id. Execute then works on the object wrapped in that result. A
' write gives back the subject itself, and a read gives back a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class ShowTableStyleLastColumnResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles list objects; the key, subject type id and result type id passed to the base
    ''' constructor bind it to ExcelListObjectType results and declare a boolean outcome.
    ''' </summary>
    Public Class action_listobject_showtablestylelastcolumn
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching is by type id alone, so Execute relies on prev.result.Obj holding a list
            ' object that exposes ShowTableStyleLastColumn.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the script value is taken from BooleanVal and written through Obj, and
            ' the accessor result is set to the incoming subject, so the expression evaluates to
            ' the list object, not to the flag.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowTableStyleLastColumn = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On reading, the current flag is wrapped by BooleanType.Result so later elements
                ' see a boolean-typed result; resolved is set on both paths so the value counts as
                ' handled.
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowTableStyleLastColumn
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read and write logic as the list object action, but keyed to pivot table results
    ''' through ExcelPivotTableType.
    ''' </summary>
    Public Class action_pivottable_showtablestylelastcolumn
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowTableStyleLastColumn = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowTableStyleLastColumn
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Each action is built with attribute value 0 and stored in _actions; SubjectTypeIds below
    ''' lists the same two type ids, so the list and the registered actions need to change together.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_listobject_showtablestylelastcolumn(0)
        _actions.Add(action)

        Dim pivotAction As New action_pivottable_showtablestylelastcolumn(0)
        _actions.Add(pivotAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowTableStyleLastColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id & "," & ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showtablestylelastcolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showtablestylelastcolumn"
        End Get
    End Property
End Class
