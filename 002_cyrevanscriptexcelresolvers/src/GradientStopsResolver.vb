' Exposes a fill-format object's GradientStops to scripts, wrapped as an OfficeGradientStopsType
' result. InitializeMetadata registers one nested action, and the outer properties describe its
' name, subject id and result id. At resolution, CanHandle accepts only a preceding
' ExcelFillFormatType.Id result, and Execute reads GradientStops from that object. Because the
' result is tagged OfficeGradientStopsType.Id, a further step can match on it the same way this
' action matches on the fill format.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' MEF exports the class under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class GradientStopsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_fillformat_gradientstops = New action_fillformat_gradientstops(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gradientstops"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GradientStops"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeGradientStopsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gradientstops"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_fillformat_gradientstops
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, OfficeGradientStopsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only TypeId is compared; the Obj itself is not inspected before Execute reads from
            ' it.
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim tv = subject.GradientStops
            accessor.result = OfficeGradientStopsType.Result(tv)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
