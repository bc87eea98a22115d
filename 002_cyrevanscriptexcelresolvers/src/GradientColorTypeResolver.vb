' Exposes a fill-format object's GradientColorType to scripts as a read-only element. The outer
' class holds only metadata: the name, the subject and result type ids, and the id. Its
' InitializeMetadata registers one nested action that does the work. When resolving, that action's
' CanHandle accepts a preceding result typed ExcelFillFormatType.Id. Execute then reads
' GradientColorType from the preceding object and wraps it as an OfficeMsoGradientColorTypeType
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so composition
''' finds it without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class GradientColorTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_fillformat_gradientcolortype = New action_fillformat_gradientcolortype(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gradientcolortype"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GradientColorType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Must stay in step with the subject id given to the action's base constructor and the
            ' id tested in CanHandle.
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoGradientColorTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gradientcolortype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_fillformat_gradientcolortype
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, OfficeMsoGradientColorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the TypeId of the previous step's result decides; resolver, scope and context
            ' are not consulted.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim tv = subject.GradientColorType
            accessor.result = OfficeMsoGradientColorTypeType.Result(tv)
            ' Marking the accessor resolved and returning the same wrapped value leaves it
            ' available both on the accessor and to the caller.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
