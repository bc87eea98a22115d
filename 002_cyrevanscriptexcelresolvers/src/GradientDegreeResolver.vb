' Exposes a fill-format object's GradientDegree to scripts as a read-only double.
' InitializeMetadata registers the single nested action. The outer class's properties only
' describe it, and SubjectTypeIds and ResultTypeIds name the same ids the action passes to its
' base constructor. At resolution, CanHandle checks that the preceding result is a fill format,
' and Execute reads the property from that preceding object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported through MEF under IElementResolver, the same contract every resolver here uses.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class GradientDegreeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_fillformat_gradientdegree = New action_fillformat_gradientdegree(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gradientdegree"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "GradientDegree"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelFillFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gradientdegree"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_fillformat_gradientdegree
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFillFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute ignores accessor.isSettingValue, unlike setter resolvers such as
            ' GrandTotalNameResolver, so every call reads the value.
            Dim subject = accessor.prev.result.Obj
            Dim tv = subject.GradientDegree
            accessor.result = DoubleType.Result(tv)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
