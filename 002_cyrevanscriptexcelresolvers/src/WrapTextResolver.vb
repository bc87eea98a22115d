' Reads and writes the WrapText setting on three kinds of Excel subjects: cell formats, ranges and
' styles. There is one nested action per subject type, and each one is gated on the previous
' result's type id. When the accessor is setting a value, the action assigns WrapText and resolves
' to the previous result, so the chain stays on the same subject. Otherwise it reads WrapText.
' Cell-format and range reads are wrapped as generic object results, while style reads are wrapped
' as booleans, which is why ResultTypeIds lists two types.
Imports System.ComponentModel.Composition
Imports System.Windows.Automation
Imports cyrevan.script.common
''' <summary>Represents the Wrap Text Resolver.<para/></summary>
<Export(GetType(IElementResolver))>
Public Class WrapTextResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_cellformat_wraptext = New action_cellformat_wraptext(0)
        _actions.Add(a_cellformat_wraptext)
        Dim a_range_wraptext = New action_range_wraptext(0)
        _actions.Add(a_range_wraptext)
        Dim a_style_wraptext = New action_style_wraptext(0)
        ' Three actions are registered, matching the three comma-joined subject ids in
        ' SubjectTypeIds.
        _actions.Add(a_style_wraptext)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "WrapText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCellFormatType.Id & "," & ExcelRangeType.Id & "," & ExcelStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Two result types are listed because the cell-format and range actions return
            ' ObjectType, while the style action returns BooleanType.
            Return ObjectType.Id & "," & BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.wraptext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "wraptext"
        End Get
    End Property

    Public Class action_cellformat_wraptext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue selects between assigning WrapText and reading it back.
            If accessor.isSettingValue Then
                ' The incoming value is converted to a string with CStr and passed through
                ' ScriptUtils.UndoubleQuotes. That string is what gets assigned, and any
                ' conversion to the property's own type happens in the late-bound assignment.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj = accessor.prev.result.Obj
                obj.WrapText = value
                ' A set resolves to the previous result, not to the assigned value, so further
                ' steps continue on the same cell format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.WrapText
                ' The read value is wrapped as a generic object, not as a boolean.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_range_wraptext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Same conversion as the cell-format setter: CStr of the value, then
                ' UndoubleQuotes.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj = accessor.prev.result.Obj
                obj.WrapText = value
                ' Returns the range itself so that chaining continues on it after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.WrapText
                ' As with cell formats, the range read is wrapped as ObjectType.
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_style_wraptext
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Unlike the other two actions, this one declares a boolean result type.
            MyBase.New("style", attributes, ExcelStyleType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' This setter reads BooleanVal rather than AnyVal but still turns it into a
                ' string. For example, a True value becomes "True" through CStr, passes through
                ' UndoubleQuotes, and that string is assigned.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj = accessor.prev.result.Obj
                obj.WrapText = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim result = obj.WrapText
                ' The style getter wraps its read as BooleanType, consistent with the type passed
                ' to the constructor.
                accessor.result = BooleanType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
