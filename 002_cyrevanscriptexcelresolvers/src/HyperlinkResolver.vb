' Reads the Hyperlink member of a shape and returns it as a single-hyperlink result. The lone
' nested action accepts a step only when the previous result carries the shape type id. Its
' Execute reads the member by late binding and wraps it with ExcelHyperlinkType.Result. The member
' is read only.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class HyperlinkResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single action is registered. A shape range or a range is not accepted here, only the
        ' shape id.
        _actions.Add(New action_shape_hyperlink(ResolverActionAttributes.None))
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Hyperlink"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is the single-hyperlink type. The plural Hyperlinks member has its own
            ' resolver and result type.
            Return ExcelHyperlinkType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.hyperlink"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hyperlink"
        End Get
    End Property
    Class action_shape_hyperlink
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelHyperlinkType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is tested. The shape object itself is first
            ' touched in Execute.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            ' The late-bound read means a wrapped object lacking Hyperlink fails at run time on
            ' this line. Otherwise the value is wrapped and the step is marked resolved.
            Dim val As Object = prev.Hyperlink
            accessor.result = ExcelHyperlinkType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
