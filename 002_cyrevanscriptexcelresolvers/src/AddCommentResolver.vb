' Lets scripts call AddComment on a range. The exported resolver registers one action taking a
' text argument that may be omitted. It admits the action only when the preceding step produced a
' range. The created comment is wrapped as an Excel comment result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports System

<Export(GetType(IElementResolver))>
Public Class AddCommentResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_range_addcomment = New action_range_addcomment(ResolverActionAttributes.None)

        ' Text is typed as a generic object, so any converted value is forwarded to AddComment as
        ' is.
        Dim param1 = New ElementResolverParameter("Text", ObjectType.Id, False)
        action_range_addcomment.Add(param1)
        _actions.Add(action_range_addcomment)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddComment"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelCommentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addcomment"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addcomment"
        End Get
    End Property

    Public Class action_range_addcomment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelCommentType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Dim result As Boolean

            ' The gate compares only the type id of the previous step's result against the range
            ' type.
            result = If(accessor.prev.result.TypeId = ExcelRangeType.Id, True, False)

            Return result
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Two argument counts are accepted. With none, AddComment is invoked with no text;
            ' with one, the converted value becomes the text. Any other count skips both branches,
            ' leaving accessor.result and resolved as they were before this call.
            If accessor.Has0Params Then
                Dim obj = accessor.prev.result.Obj
                Dim result1 = obj.AddComment
                accessor.result = ExcelCommentType.Result(result1)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim obj = accessor.prev.result.Obj
                Dim string1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result1 = obj.AddComment(string1)
                accessor.result = ExcelCommentType.Result(result1)
                accessor.resolved = True
            End If

            ' The value returned is the accessor's result field, so callers get the same wrapped
            ' comment that was stored.
            Return accessor.result
        End Function
    End Class
End Class
