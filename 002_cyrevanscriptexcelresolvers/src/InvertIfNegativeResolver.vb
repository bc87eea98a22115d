' Lets scripts read and assign the InvertIfNegative property on four Excel object types: interior,
' legend key, point and series. InitializeMetadata registers one nested action per subject type,
' and each action's CanHandle accepts only the type it was built for, matching the list in
' SubjectTypeIds. Every Execute follows the same shape: when the accessor is assigning, it
' converts the incoming value and writes it to the property; otherwise it reads the property and
' wraps it as a result. The interior action differs from the other three by taking AnyVal and
' returning an Object result instead of BooleanVal and a Boolean result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.core

<Export(GetType(IElementResolver))>
Public Class InvertIfNegativeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' No parameters are declared for any of these actions; the underscore-prefixed locals are only
    ''' distinct names for each new action.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_interior_invertifnegative(0)
        _actions.Add(action)
        Dim _action As New action_legendkey_invertifnegative(0)
        _actions.Add(_action)
        Dim __action As New action_point_invertifnegative(0)
        _actions.Add(__action)
        Dim ___action As New action_series_invertifnegative(0)
        _actions.Add(___action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "InvertIfNegative"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-separated, one type id per registered action, in the same order as
            ' InitializeMetadata adds them.
            Return ExcelInteriorType.Id + "," + ExcelLegendKeyType.Id + "," + ExcelPointType.Id + "," + ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Object covers the interior reader and Boolean covers the other three readers.
            Return ObjectType.Id + "," + BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.invertifnegative"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "invertifnegative"
        End Get
    End Property

    Public Class action_interior_invertifnegative 'interior.invertifnegative 
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' On assignment the value comes from AnyVal and passes through
                ' ScriptUtils.UndoubleQuotes before being written to the property.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.InvertIfNegative = v
                ' After an assignment the result is the subject's own result, not the assigned
                ' value, so the expression still refers to the interior object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.InvertIfNegative
                ' Read results are wrapped as Object here, matching the ObjectType id passed to
                ' the base constructor.
                accessor.result = ObjectType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_legendkey_invertifnegative 'legendkey.invertifnegative 
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Unlike the interior action, Boolean is passed as the last type id.
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Assignment takes BooleanVal, still run through UndoubleQuotes, where the
                ' interior action takes AnyVal.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o = accessor.prev.result.Obj
                o.InvertIfNegative = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.InvertIfNegative
                ' Wrapped as Boolean, so reads on legend keys, points and series all yield the
                ' same result type.
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_point_invertifnegative 'point.invertifnegative 
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("point", attributes, ExcelPointType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The point and series actions repeat the legend-key logic and differ only in the
            ' subject type they accept.
            If accessor.prev.result.TypeId = ExcelPointType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o = accessor.prev.result.Obj
                o.InvertIfNegative = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.InvertIfNegative
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_series_invertifnegative 'series.invertifnegative 
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o = accessor.prev.result.Obj
                o.InvertIfNegative = v
                ' As with the other setters, returning the previous result keeps the series object
                ' as the value of the assignment expression.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim r = o.InvertIfNegative
                accessor.result = BooleanType.Result(r)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
