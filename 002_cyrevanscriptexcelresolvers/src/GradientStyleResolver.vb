' Exposes a fill-format object's GradientStyle to scripts as an OfficeMsoGradientStyleType result.
' The outer class is metadata plus InitializeMetadata, which adds the one nested action to
' _actions. When resolving, CanHandle requires the previous result to carry
' ExcelFillFormatType.Id. Execute then reads GradientStyle from that previous object and stores
' and returns the wrapped value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class GradientStyleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The action is created with attribute value 0 and is the only entry this resolver adds to
    ''' _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As action_fillformat_gradientstyle = New action_fillformat_gradientstyle(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gradientstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GradientStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Must match the result id passed to the action's base constructor, since both
            ' describe what Execute produces.
            Return OfficeMsoGradientStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gradientstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_fillformat_gradientstyle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, OfficeMsoGradientStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Read only: there is no isSettingValue branch, so every call returns the current
            ' style.
            Dim tv = subject.GradientStyle
            accessor.result = OfficeMsoGradientStyleType.Result(tv)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
