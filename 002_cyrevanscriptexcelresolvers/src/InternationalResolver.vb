' Resolves the International property of an Excel application object for scripts, either plainly
' or indexed by one argument. InitializeMetadata registers a single action and attaches an "Index"
' parameter of ObjectType to it. Execute picks the form by how many parameters the accessor
' carries and wraps the late-bound value as an ObjectType result.
Imports cyrevan.script.common
<Global.System.ComponentModel.Composition.ExportAttribute(GetType(IElementResolver))> _
Public Class InternationalResolver

    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim o As New action_application_international(Nothing)
        ' The parameter is added to the action before the action joins _actions, so the action is
        ' registered already carrying its "Index" parameter.
        Dim p As New ElementResolverParameter("Index", ObjectType.Id(), False)
        o.Add(p)
        _actions.Add(o)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "International"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The value is exposed as a generic ObjectType, not a dedicated Excel type, matching
            ' what Execute wraps.
            Return ObjectType.Id()
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.international"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "international"
        End Get
    End Property
    Public Class action_application_international

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)

            MyBase.New("application", attributes, ExcelApplicationType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = (ExcelApplicationType.Id) Then

                Return True
            Else

                Return False
            End If
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As script.common.ElementAccessor) As Object

            ' With no parameters, International is read as a plain late-bound property.
            If accessor.Has0Params() Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim t As Object = obj.International
                accessor.result = ObjectType.Result(t)

                accessor.resolved = True
            ElseIf accessor.Has1Params() Then
                Dim obj As Object = accessor.prev.result.Obj
                ' param1 is converted by ScriptUtils.ParseAccessorParam before use. For example, a
                ' script access with one argument takes this branch and indexes International with
                ' the parsed value.
                Dim ind As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim t As Object = obj.International(ind)
                accessor.result = ObjectType.Result(t)

                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
