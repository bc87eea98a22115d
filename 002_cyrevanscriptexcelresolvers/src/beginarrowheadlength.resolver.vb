' Gives scripts read and write access to a line format's BeginArrowheadLength property through one
' nested action, exported with MEF as an IElementResolver. The action matches only when the
' previous result carries the line format type id. Reads wrap the property as an
' OfficeMsoArrowheadLengthType result, an Office-level type. Writes store the unquoted script
' value and return the line format result unchanged, so chained steps stay on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class BeginArrowheadLengthResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' There is only one action, so line formats are the only subject served.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_lineformat_beginarrowheadlength = New action_lineformat_beginarrowheadlength(0)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BeginArrowheadLength"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelLineFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoArrowheadLengthType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.beginarrowheadlength"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "beginarrowheadlength"
        End Get
    End Property

    Public Class action_lineformat_beginarrowheadlength : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoArrowheadLengthType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching checks the previous result's type id against the line format type and
            ' nothing else.
            If (accessor.prev.result.TypeId = ExcelLineFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Set path: the value goes through UndoubleQuotes and is assigned as a string. The
            ' line format result is returned so that a chain keeps working on the same formatting
            ' object.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BeginArrowheadLength = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BeginArrowheadLength
                ' Get path: the raw value is wrapped as OfficeMsoArrowheadLengthType so the next
                ' step can match on that type id.
                accessor.result = OfficeMsoArrowheadLengthType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
