''' <summary>
''' Lets scripts read the TextEffect property from either an Excel shape or a shape range, yielding
''' a text-effect-format element. InitializeMetadata registers two actions, one per subject type.
''' Each CanHandle tests the previous result's type id against its own subject, so the two accept
''' disjoint inputs. Each Execute reads the property from that result's object and wraps it as a
''' text-effect-format result, and neither action has a set branch.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextEffectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registration order is shape first, then shape range, matching the order of ids in
        ' SubjectTypeIds.
        Dim a2 = New action_shape_texteffect(0)
        _actions.Add(a2)
        Dim a3 = New action_shaperange_texteffect(0)
        _actions.Add(a3)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextEffect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The ids are joined into one comma-separated string: the shape id, a single comma,
            ' then the shape range id.
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.texteffect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "texteffect"
        End Get
    End Property

    Class action_shape_texteffect
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            ' This action is bound to ExcelShapeType.Id as subject; the shape-range action below
            ' differs only in its subject type and label.
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelTextEffectFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.TextEffect
            ' The wrapped result carries ExcelTextEffectFormatType's id, so a later step can be
            ' handled by an action whose subject is that type.
            accessor.result = ExcelTextEffectFormatType.Result(val)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Class action_shaperange_texteffect
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelTextEffectFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' A shape result is rejected here and accepted by action_shape_texteffect instead, and
            ' the reverse holds for a shape range result.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.TextEffect
            accessor.result = ExcelTextEffectFormatType.Result(val)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
