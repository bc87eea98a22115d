' Gives scripts read and write access to a line format's BeginArrowheadStyle property through a
' single action, exported with MEF as an IElementResolver. The action takes over when the previous
' step's result has the line format type id. Reads return the property wrapped as an
' OfficeMsoArrowheadStyleType result. Writes store the unquoted script value and return the line
' format result itself, keeping any chain on the same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class BeginArrowheadStyleResolver : Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only this one action is registered, so the resolver handles line format subjects alone.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_0 As action_lineformat_beginarrowheadstyle = New action_lineformat_beginarrowheadstyle(0)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "BeginArrowheadStyle"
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

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.beginarrowheadstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "beginarrowheadstyle"
        End Get
    End Property

    Public Class action_lineformat_beginarrowheadstyle : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoArrowheadStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is compared with the line format type.
            If (accessor.prev.result.TypeId = ExcelLineFormatType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value passes through UndoubleQuotes and is assigned as a string. The previous
            ' result, not the new value, becomes this step's result.
            If (accessor.isSettingValue) Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim container = accessor.prev.result.Obj
                container.BeginArrowheadStyle = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim container = accessor.prev.result.Obj
                Dim prop = container.BeginArrowheadStyle
                ' The property value is wrapped as OfficeMsoArrowheadStyleType, which matches the
                ' declared ResultTypeIds.
                accessor.result = OfficeMsoArrowheadStyleType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
