' Exposes a fill-format object's GradientVariant to scripts as an integer. InitializeMetadata
' registers a single nested action. The outer class's SubjectTypeIds and ResultTypeIds repeat the
' fill-format and integer ids that this action passes to its base constructor. During resolution,
' CanHandle checks the preceding result's TypeId, and Execute reads GradientVariant from the
' preceding object and wraps it with IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Published through MEF under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class GradientVariantResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_fillformat_gradientvariant = New action_fillformat_gradientvariant(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gradientvariant"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GradientVariant"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gradientvariant"
        End Get
    End Property

    ''' <summary>
    ''' The instance TypeId returns the shared Id, so both give "excel.gradientvariant".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_fillformat_gradientvariant
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Decided on the previous result's TypeId alone.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' There is no isSettingValue branch, so this action only reads and passes whatever
            ' GradientVariant returns to IntegerType.Result.
            Dim tv = subject.GradientVariant
            accessor.result = IntegerType.Result(tv)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
