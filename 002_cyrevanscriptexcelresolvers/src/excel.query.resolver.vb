' Exposes a script step on a research object that passes one to five parsed script arguments to
' its late-bound Query member. Whatever comes back is wrapped as a generic object result.
' CanHandle admits the step only when the previous element's result has the research type id.
' Execute then chooses the call shape by how many parameters the accessor carries.
' InitializeMetadata describes the five positional parameters, and only ServiceID among them is
' declared as a string.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class QueryResolver
    Inherits AbstractExcelResolver

    Public Class action_research_query
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here mirror SubjectTypeIds and ResultTypeIds, so the
            ' action takes ExcelResearchType subjects and produces ObjectType results.
            MyBase.New("research", attributes, ExcelResearchType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelResearchType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object
            Dim ServiceID, QueryString, QueryLanguage, UseSelection, LaunchQuery As Object
            ' Each branch passes exactly the leading arguments supplied, and later ones are simply
            ' not passed. For example, two parameters call Query(ServiceID, QueryString). With no
            ' parameters or more than five, nothing is called and accessor.result keeps its
            ' earlier value.
            If accessor.Has1Params Then
                obj = accessor.prev.result.Obj
                ServiceID = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' obj is declared as Object, so Query is bound at run time and a mismatched
                ' argument list fails only when this line runs.
                Dim ret = obj.Query(ServiceID)
                ' The return is wrapped with ObjectType rather than a specific Excel type, so it
                ' is tagged only as a generic object.
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                obj = accessor.prev.result.Obj
                ServiceID = ScriptUtils.ParseAccessorParam(accessor.param1)
                QueryString = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim ret = obj.Query(ServiceID, QueryString)
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                obj = accessor.prev.result.Obj
                ServiceID = ScriptUtils.ParseAccessorParam(accessor.param1)
                QueryString = ScriptUtils.ParseAccessorParam(accessor.param2)
                QueryLanguage = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim ret = obj.Query(ServiceID, QueryString, QueryLanguage)
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                obj = accessor.prev.result.Obj
                ServiceID = ScriptUtils.ParseAccessorParam(accessor.param1)
                QueryString = ScriptUtils.ParseAccessorParam(accessor.param2)
                QueryLanguage = ScriptUtils.ParseAccessorParam(accessor.param3)
                UseSelection = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim ret = obj.Query(ServiceID, QueryString, QueryLanguage, UseSelection)
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                obj = accessor.prev.result.Obj
                ServiceID = ScriptUtils.ParseAccessorParam(accessor.param1)
                QueryString = ScriptUtils.ParseAccessorParam(accessor.param2)
                QueryLanguage = ScriptUtils.ParseAccessorParam(accessor.param3)
                UseSelection = ScriptUtils.ParseAccessorParam(accessor.param4)
                LaunchQuery = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim ret = obj.Query(ServiceID, QueryString, QueryLanguage, UseSelection, LaunchQuery)
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim _action As New action_research_query(Nothing)
        ' Parameters are listed in the positional order Execute maps to param1 through param5.
        ' Execute parses each one through ScriptUtils.ParseAccessorParam whatever its declared
        ' type.
        _action.Add(New ElementResolverParameter("ServiceID", StringType.Id, False))
        _action.Add(New ElementResolverParameter("QueryString", ObjectType.Id, False))
        _action.Add(New ElementResolverParameter("QueryLanguage", ObjectType.Id, False))
        _action.Add(New ElementResolverParameter("UseSelection", ObjectType.Id, False))
        _action.Add(New ElementResolverParameter("LaunchQuery", ObjectType.Id, False))
        _actions.Add(_action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Query"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelResearchType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.query"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "query"
        End Get
    End Property

End Class
