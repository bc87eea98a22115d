' Lets scripts read and set the end arrowhead style of an Excel line format. One action is
' registered in InitializeMetadata. CanHandle admits it only after a step whose result is a line
' format, and Execute then works on the object that result wraps. A read returns an Office
' arrowhead style result. A write assigns the converted value and returns the line format, so the
' chain continues on the same format.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class EndArrowheadStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' excel.lineformat.endarrowheadstyle
        Dim action_lineformat_endarrowheadstyle = New action_lineformat_endarrowheadstyle(ResolverActionAttributes.None)
        ' The resolver has no other action, so this one handles every request routed to it.
        _actions.Add(action_lineformat_endarrowheadstyle)

    End Sub

    Public Class action_lineformat_endarrowheadstyle
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The line format subject id and the arrowhead style result id must match
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoArrowheadStyleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared, so an element of any other type is
            ' rejected before Execute runs.
            If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then
                Return True
            End If

            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' CStr is applied to AnyVal before UndoubleQuotes, so a number or a quoted string
                ' is turned into text before it reaches EndArrowheadStyle.
                Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim sval = accessor.prev.result.Obj
                sval.EndArrowheadStyle = val
                ' The previous result is passed on unchanged, so a following member applies to the
                ' same line format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sval = accessor.prev.result.Obj
                Dim val = sval.EndArrowheadStyle
                ' Wrapping the value with the style type gives later steps the arrowhead style id
                ' instead of a bare value.
                accessor.result = OfficeMsoArrowheadStyleType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EndArrowheadStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelLineFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoArrowheadStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key, readable without an instance; TypeId returns the same value for each instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.endarrowheadstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "endarrowheadstyle"
        End Get
    End Property

End Class
