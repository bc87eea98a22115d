' Exposes an IsResearchService call on Excel research objects to the script engine and returns a
' boolean. The class is exported through MEF as an IElementResolver. InitializeMetadata registers
' one nested action that takes a single ServiceID string parameter. CanHandle checks the subject
' before Execute runs. Execute reads the object produced by the previous accessor in the chain,
' parses the first accessor parameter and passes it to that object's IsResearchService member.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsResearchServiceResolver
    Inherits AbstractExcelResolver

    Public Class action_research_isresearchservice
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("research", attributes, ExcelResearchType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' The accessor is accepted only when the preceding element resolved to an Excel research
        ''' value; any other subject is declined.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelResearchType.Id Then Return True
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim _res = accessor.prev.result.Obj
            ' The raw first parameter is parsed before use; this is the ServiceID slot declared in
            ' InitializeMetadata.
            Dim _p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim _retval = _res.IsResearchService(_p1)
            ' Wrapping the value with BooleanType gives later links in the chain a boolean element
            ' to work on.
            accessor.result = BooleanType.Result(_retval)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As ElementResolverAction
        Dim p As ElementResolverParameter

        a = New action_research_isresearchservice(0)

        p = New ElementResolverParameter("ServiceID", StringType.Id, False)
        a.Add(p)
        _actions.Add(a)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "IsResearchService"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelResearchType.Id
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    ''' <summary>
    ''' TypeId returns this same key, so the instance and the type share one identifier.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.isresearchservice"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "isresearchservice"
        End Get
    End Property

End Class
