' Reads and writes the MergeCells setting of cell formats, ranges and styles. Three nested actions
' share one pattern. CanHandle accepts only its own subject type id, and Execute branches on
' accessor.isSettingValue. A write takes the incoming value through AnyVal, strips double quotes,
' assigns it and then hands back the subject, so the chain continues from that subject. A read
' wraps whatever the object returns as a general ObjectType value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.resolvers

<Export(GetType(IElementResolver))> _
Public Class MergeCellsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Each action is created without attributes. They are added in the order cell format,
        ' range, style, which is also the order of SubjectTypeIds.
        Dim cellformat_mergecells = New action_cellformat_mergecells(Nothing)
        _actions.Add(cellformat_mergecells)
        Dim range_mergecells = New action_range_mergecells(Nothing)
        _actions.Add(range_mergecells)
        Dim style_mergecells = New action_style_mergecells(Nothing)
        _actions.Add(style_mergecells)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "MergeCells"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Three comma-joined subject ids, one per action. The engine matches each input to the
            ' action whose CanHandle tests its id.
            Return ExcelCellFormatType.Id + "," + ExcelRangeType.Id + "," + ExcelStyleType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' All three subjects share one result type. The value is not converted to a narrower
            ' script type here, so the script sees exactly what the object returns.
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mergecells"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mergecells"
        End Get
    End Property

    Public Class action_cellformat_mergecells
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only cell format inputs reach this action's Execute.
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The raw value comes from AnyVal rather than a typed accessor, and it goes
                ' through UndoubleQuotes before assignment.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.MergeCells = val
                ' After an assignment, the expression evaluates to the cell format itself, not to
                ' the new setting.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.MergeCells
                ' On a read, the property's value is wrapped without conversion.
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_range_mergecells
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same shape as the cell format action. Only the subject type id differs, so a range
            ' input is routed here.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.MergeCells = val
                ' Returning the previous result keeps the range as the chain's current value after
                ' the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.MergeCells
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_style_mergecells
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A style input is handled here. The read and write paths are the same as those of the
            ' other two actions.
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.MergeCells = val
                ' Like the other setters, this returns the style object rather than the assigned
                ' value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.MergeCells
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
