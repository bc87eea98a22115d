' Adds a script step that calls SetLanguagePair on a research object with two integer arguments
' and returns that call's value wrapped as an object. The resolver is exported through MEF as an
' IElementResolver. InitializeMetadata registers one action with two parameters. CanHandle checks
' that the previous result is research-typed, and Execute parses both arguments in order and
' performs the late-bound call.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SetLanguagePairResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_research_setlanguagepair = New action_research_setlanguagepair(ResolverActionAttributes.None)
        ' The order of these two Add calls matches Execute, which reads param1 as LanguageFrom and
        ' param2 as LanguageTo.
        action_research_setlanguagepair.Add(New ElementResolverParameter("LanguageFrom", IntegerType.Id, False))
        action_research_setlanguagepair.Add(New ElementResolverParameter("LanguageTo", IntegerType.Id, False))
        _actions.Add(action_research_setlanguagepair)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetLanguagePair"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelResearchType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' This is the only resolver in this group with a value result. Both this property and
            ' the action's constructor use ObjectType.Id.
            Return ObjectType.Id
        End Get
    End Property

    Public Class action_research_setlanguagepair
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("research", attributes, ExcelResearchType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed ExcelResearchType.Id.
            If accessor.prev.result.TypeId = ExcelResearchType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            Dim LanguageFrom = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim LanguageTo = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' The call is late-bound because obj is typed Object. Its return value is kept, unlike
            ' the void-style steps.
            Dim ret = obj.SetLanguagePair(LanguageFrom, LanguageTo)
            ' Whatever SetLanguagePair returns is wrapped with ObjectType.Result, so the
            ' accessor's result carries ObjectType.Id as declared in ResultTypeIds.
            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setlanguagepair"
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setlanguagepair"
        End Get
    End Property

End Class
