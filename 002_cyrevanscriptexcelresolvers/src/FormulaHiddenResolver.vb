' Handles the FormulaHidden step on three kinds of element: cell format, range and style. It can
' both read and assign the flag. InitializeMetadata registers one nested action for each subject,
' and SubjectTypeIds lists the three ids in the same order. For each action, CanHandle gates on
' the previous result's type id. Execute then branches on accessor.isSettingValue. The cell-format
' and range actions treat the value as an untyped object, using AnyVal and ObjectType. The style
' action treats it as boolean, using BooleanVal and BooleanType. On every set, the previous result
' stays the chain's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FormulaHiddenResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The actions are added in the order cell format, range, style, which mirrors
        ' SubjectTypeIds. Each one accepts a different subject type id.
        Dim a As New action_cellformat_formulahidden(0)
        _actions.Add(a)
        Dim b As New action_range_formulahidden(0)
        _actions.Add(b)
        Dim c As New action_style_formulahidden(0)
        _actions.Add(c)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FormulaHidden"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Builds three ids joined by commas, one for each registered action.
            Return ExcelCellFormatType.Id _
               + "," + ExcelRangeType.Id _
               + "," + ExcelStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Two entries cover three actions. The cell-format and range actions both produce
            ' ObjectType, and only the style action produces BooleanType, so each distinct result
            ' type appears once.
            Return ObjectType.Id _
               + "," + BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.formulahidden"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "formulahidden"
        End Get
    End Property

    Class action_cellformat_formulahidden
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id is Object here, not Boolean, which matches the ObjectType.Result
            ' wrapping in this action's read branch.
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken with AnyVal, like the range action, so no boolean conversion
                ' is requested before the assignment.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.FormulaHidden = v
                ' The cell format stays the current element after a set.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim t = obj.FormulaHidden
                ' Wrapped as an untyped object, so the caller gets whatever value the property
                ' returns.
                accessor.result = ObjectType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Class action_range_formulahidden
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result pairing as the FormulaArray range action: a range subject
            ' with an Object result.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim rng = accessor.prev.result.Obj
                ' Assigns to the range object carried by the previous result; the range result
                ' itself is kept as the chain's result below.
                rng.FormulaHidden = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim rng = accessor.prev.result.Obj
                Dim t = rng.FormulaHidden
                ' The read value is wrapped as ObjectType, the same as for the cell-format action.
                accessor.result = ObjectType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Class action_style_formulahidden
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This is the one action in this resolver whose result id is BooleanType. That is why
            ' ResultTypeIds lists BooleanType as a second entry.
            MyBase.New("style", attributes, ExcelStyleType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' BooleanVal is used here, unlike AnyVal in the other two actions, so the script
                ' value is requested in boolean form before it is assigned to the style.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.FormulaHidden = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim t = obj.FormulaHidden
                ' The flag is wrapped as BooleanType, so for style subjects the next chain step
                ' sees a boolean result.
                accessor.result = BooleanType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
