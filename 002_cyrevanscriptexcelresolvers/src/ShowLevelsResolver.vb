' Exposes the ShowLevels member of an Excel outline to scripts under the resolver id
' "excel.showlevels". InitializeMetadata builds one action, attaches the RowLevels and
' ColumnLevels parameter descriptions to it and stores it in _actions. The Export attribute lets a
' MEF container find the class as an IElementResolver. At run time, CanHandle accepts a step only
' when the preceding element produced an outline. Execute then calls ShowLevels on that object
' with zero, one or two parsed arguments and wraps whatever comes back as an object result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ShowLevelsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Parameters are added in the order RowLevels then ColumnLevels, which is the order in
        ' which Execute passes param1 and param2 to ShowLevels.
        Dim action_showlevels_outline As New action_outline_showlevels(0)
        Dim rowlevels_o As ElementResolverParameter = New ElementResolverParameter("RowLevels", ObjectType.Id, False)
        action_showlevels_outline.Add(rowlevels_o)
        Dim columnlevels_o As ElementResolverParameter = New ElementResolverParameter("ColumnLevels", ObjectType.Id, False)
        action_showlevels_outline.Add(columnlevels_o)
        _actions.Add(action_showlevels_outline)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowLevels"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelOutlineType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showlevels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showlevels"
        End Get
    End Property


    Public Class action_outline_showlevels
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("outline", attributes, ExcelOutlineType.Id, ObjectType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result decides; the scope, the context and the
            ' argument list play no part in choosing this action.
            If accessor.prev.result.TypeId = ExcelOutlineType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The branch is chosen by argument count. With none, ShowLevels is called bare; with
            ' one, the parsed value goes in the first position; with two, both go in positionally.
            ' With three or more, no branch runs, resolved is left untouched and the existing
            ' accessor.result is returned.
            If accessor.Has0Params Then
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.ShowLevels
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj
                ' Each raw argument goes through ScriptUtils.ParseAccessorParam before the call,
                ' so the outline receives the parsed value rather than the accessor's text.
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = subject.ShowLevels(param1)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = subject.ShowLevels(param1, param2)
                accessor.result = ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
