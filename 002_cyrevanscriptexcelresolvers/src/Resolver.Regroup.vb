' Wraps the Regroup method of an Excel shape range as a script element that takes no arguments.
' InitializeMetadata registers one action with no parameters. CanHandle accepts the accessor only
' when the previous element produced a shape range. Execute calls Regroup on that range by late
' binding and wraps the returned object as an Excel shape.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class RegroupResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action1 As New action_shaperange_regroup(0)

        ' No parameters are added, so the action's metadata describes a call with no arguments.
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Regroup"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelShapeRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.regroup"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "regroup"
        End Get
    End Property

    Public Class action_shaperange_regroup
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here match SubjectTypeIds and ResultTypeIds
            ' above: a shape range goes in and a single shape comes out.
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelShapeRangeType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                                            ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj
            ' Any arguments on the accessor are ignored, and Regroup is invoked bare on the
            ' late-bound object.
            Dim retobj As Object = obj.Regroup

            ' The returned value is wrapped as an Excel shape type, so the next element's
            ' CanHandle sees ExcelShapeType rather than the shape range.
            accessor.result = ExcelShapeType.Result(retobj)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
