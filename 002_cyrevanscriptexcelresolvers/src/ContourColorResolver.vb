' Returns the contour color of an Excel 3-D format object as an Excel color-format result. The
' resolver is exported through MEF as an IElementResolver, and InitializeMetadata registers its
' one nested action. That action checks that the previous chain result is typed as a 3-D format.
' It then reads ContourColor through late binding and wraps the returned object so later elements
' can work on the color format. Nothing is assigned, even when a script sets a value.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class ContourColorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action's ids must stay in step with SubjectTypeIds and ResultTypeIds below.
        Dim action As New action_threedformat_contourcolor(0)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ContourColor"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelThreeDFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelColorFormatType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.contourcolor"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "contourcolor"
        End Get
    End Property

    Class action_threedformat_contourcolor
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, ExcelColorFormatType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' A result of any other type id, such as a shape, is refused.
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            Dim subj As Object = accessor.prev.result.Obj
            ' ContourColor is read through late binding; the color object it returns is what any
            ' following element works on.
            Dim result = subj.ContourColor()
            ' Typing the result as ExcelColorFormatType.Id lets resolvers for color-format
            ' subjects pick up the next step of the chain.
            accessor.result = ExcelColorFormatType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
