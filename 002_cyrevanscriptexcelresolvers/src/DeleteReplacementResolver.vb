' Gives scripts a DeleteReplacement element on an Excel AutoCorrect object. It passes one string
' argument and hands back whatever the call returns, wrapped as a generic object.
' InitializeMetadata registers a single action with one parameter named What. The action accepts a
' step only when the previous result carries the AutoCorrect type id. Execute then parses the
' argument and makes the call through late binding on the wrapped object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DeleteReplacementResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_autocorrect_deletereplacement(Nothing)
        ' What is declared as a string, and Execute reads it back through accessor.param1.
        Dim param1 = New ElementResolverParameter("What", StringType.Id, False)
        action1.Add(param1)

        Me._actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DeleteReplacement"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAutoCorrectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This generic object type matches the ObjectType.Result wrapping in Execute, so
            ' change both together.
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.deletereplacement"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "deletereplacement"
        End Get
    End Property

    Public Class action_autocorrect_deletereplacement
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is tested; the argument is not examined.
            If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj1 As Object = accessor.prev.result.Obj
            Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' Unlike the empty-result delete elements, this keeps the call's return value so a
            ' following step can use it.
            Dim obj As Object = obj1.DeleteReplacement(a1)

            ' The returned value is wrapped without any narrower type, matching ResultTypeIds.
            accessor.result = ObjectType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
