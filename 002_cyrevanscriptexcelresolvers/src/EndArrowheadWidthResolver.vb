' Lets scripts read and set the end arrowhead width of an Excel line format. InitializeMetadata
' adds the single action, which CanHandle admits only when the preceding result has the line
' format type id. Execute branches on whether the accessor is assigning. An assignment converts
' the value to text and stores it, then leaves the line format as the result. A read wraps the
' current width as an Office arrowhead width result.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndArrowheadWidthResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.lineformat.endarrowheadwidth
        Dim action_lineformat_endarrowheadwidth = New action_lineformat_endarrowheadwidth(ResolverActionAttributes.None)
        ' This action is the only entry in _actions for this resolver.
        _actions.Add(action_lineformat_endarrowheadwidth)

    End Sub

    Public Class action_lineformat_endarrowheadwidth
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The ids given here repeat SubjectTypeIds and ResultTypeIds below, so the two places
            ' must change together.
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoArrowheadWidthType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any other previous type, including other Office formats, makes this return False.
            If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is first turned into text with CStr and then passed through
                ' UndoubleQuotes, so the width is always assigned as a string.
                Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim sval = accessor.prev.result.Obj
                sval.EndArrowheadWidth = val
                ' Returning the previous result keeps the line format current after an assignment,
                ' so chained members still apply to it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sval = accessor.prev.result.Obj
                Dim val = sval.EndArrowheadWidth
                ' The width read back is tagged with the arrowhead width type id for the steps
                ' that follow.
                accessor.result = OfficeMsoArrowheadWidthType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndArrowheadWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelLineFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoArrowheadWidthType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the key is available without an instance, and TypeId echoes it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.endarrowheadwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endarrowheadwidth"
        End Get
    End Property

End Class
