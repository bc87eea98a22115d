' Lets scripts read or assign the DisplayAsTooltip property of an Excel pivot field. One action is
' registered, and it accepts an accessor only when the previous result carries the pivot field
' type id. Execute writes the supplied boolean when isSettingValue is true, and otherwise reads
' the current value into a Boolean-typed result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class DisplayAsTooltipResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_pivotfield_displayastooltip As New action_pivotfield_displayastooltip(0)
        _actions.Add(action_pivotfield_displayastooltip)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayAsTooltip"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displayastooltip"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayastooltip"
        End Get
    End Property

    Public Class action_pivotfield_displayastooltip
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is bound to the pivot field subject type and declares a Boolean result,
            ' matching the outer resolver's type ids.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The two branches differ in what they leave as the result. An assignment leaves the
            ' pivot field itself, so chaining stays on that object, while a read leaves the
            ' property's wrapped value.
            If accessor.isSettingValue Then
                ' The value is read through BooleanVal, passed through UndoubleQuotes into a
                ' String, and converted by late binding when it is assigned.
                Dim valueSet As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.DisplayAsTooltip = valueSet
                ' Reusing prev.result keeps the pivot field type id, so a following element can
                ' still match on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim accessResult = obj.DisplayAsTooltip
                ' BooleanType.Result gives the read value the Boolean type id declared in
                ' ResultTypeIds.
                accessor.result = BooleanType.Result(accessResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
