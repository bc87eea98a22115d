' Lets scripts move from an Excel shape to its LinkFormat object, so the next step in the chain
' starts from a LinkFormat-typed result. One action is registered, and it only reads.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class LinkFormatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_shape_linkformat = New action_shape_linkformat(ResolverActionAttributes.None)
        _actions.Add(action_shape_linkformat)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LinkFormat"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelLinkFormatType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.linkformat"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "linkformat"
        End Get
    End Property

    Public Class action_shape_linkformat
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelLinkFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the step only when the previous element resolved to a shape.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads LinkFormat by late binding and wraps it with ExcelLinkFormatType.Result so the
        ''' result carries the LinkFormat type id. Because isSettingValue is not checked, this
        ''' action never assigns.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim objAny1 As Object = accessor.prev.result.Obj
            Dim res = objAny1.LinkFormat
            accessor.result = ExcelLinkFormatType.Result(res)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
