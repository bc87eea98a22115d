' Lets scripts read and assign the LineStyle property of Excel Border and Borders objects. Two
' nested actions are registered, one per subject type, and each CanHandle accepts only its own
' type id. A chain whose previous element is a single border goes to the border action, and a
' Borders collection goes to the borders action. Execute either assigns a new value taken from the
' accessor or reads the current value and wraps it as a generic object result, both through late
' binding on the underlying object.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class LineStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_border_linestyle = New action_border_linestyle(ResolverActionAttributes.None)
        _actions.Add(action_border_linestyle)
        Dim action_borders_linestyle = New action_borders_linestyle(ResolverActionAttributes.None)
        _actions.Add(action_borders_linestyle)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LineStyle"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject ids are joined with a comma, the border id followed by the borders id,
            ' matching the two actions registered above.
            Return ExcelBorderType.Id & "," & ExcelBordersType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.linestyle"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "linestyle"
        End Get
    End Property

    Public Class action_border_linestyle
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("border", attributes, ExcelBorderType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelBorderType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment the incoming value has its surrounding double quotes stripped and is
            ' passed on as a String. The result is set to the previous element's result rather
            ' than to the new value, so the chain keeps pointing at the border object.
            If accessor.isSettingValue Then
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj1 As Object = accessor.prev.result.Obj
                obj1.LineStyle = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objAny1 As Object = accessor.prev.result.Obj
                ' The read goes through late binding, and whatever comes back is wrapped as an
                ' ObjectType result, matching ResultTypeIds.
                Dim res = objAny1.LineStyle
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    Public Class action_borders_linestyle
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("borders", attributes, ExcelBordersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same logic as action_border_linestyle except for the accepted type id, so any change
            ' to the set or get path here has to be repeated there to keep the two in step.
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As in the single-border action, this reads AnyVal rather than StrVal before
                ' stripping the quotes.
                Dim newValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj1 As Object = accessor.prev.result.Obj
                obj1.LineStyle = newValue
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim objAny1 As Object = accessor.prev.result.Obj
                Dim res = objAny1.LineStyle
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
