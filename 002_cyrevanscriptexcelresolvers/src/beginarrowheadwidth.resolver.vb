' Gives scripts read and write access to a line format's BeginArrowheadWidth property through one
' nested action, exported with MEF as an IElementResolver. The action matches only when the
' previous result's type id is the line format type. Reading wraps the property as an
' OfficeMsoArrowheadWidthType result. Assigning stores the unquoted script value and returns the
' same line format result, so chained steps continue on that object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class BeginArrowheadWidthResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' A single action is registered, so line formats are the only subject this resolver serves.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_lineformat_beginarrowheadwidth = New action_lineformat_beginarrowheadwidth(0)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BeginArrowheadWidth"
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

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.beginarrowheadwidth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "beginarrowheadwidth"
        End Get
    End Property

    Public Class action_lineformat_beginarrowheadwidth : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoArrowheadWidthType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The match depends solely on the previous step's result type id.
            If (accessor.prev.result.TypeId = ExcelLineFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' On assignment, the value goes through UndoubleQuotes and is stored as a string. The
            ' line format result is passed back so that further steps address the same object.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BeginArrowheadWidth = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BeginArrowheadWidth
                ' On a read, the value is wrapped as OfficeMsoArrowheadWidthType, which agrees
                ' with the declared result type.
                accessor.result = OfficeMsoArrowheadWidthType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
