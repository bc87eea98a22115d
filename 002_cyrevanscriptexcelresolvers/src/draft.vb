' Exposes the read/write Draft property of an Excel page-setup object to scripts as a boolean. The
' resolver registers a single parameterless action. Its Execute checks accessor.isSettingValue to
' choose between assigning the supplied value and reading the current one.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


''' <summary>
''' This class is exported under IElementResolver for MEF discovery, like the other resolvers here.
''' </summary>
<Export(GetType(IElementResolver))> _
    Public Class DraftResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' No parameters are added, because the action either reads Draft or assigns the single value
    ''' carried on accessor.value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_pagesetup_draft(False)


        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Draft"
        End Get
    End Property

    'Returns the subject type of the resolver.
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageSetupType.Id
        End Get
    End Property

    'Returns the result type of the resolver.
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    '''<Summary>
    ''' Gets a value that identify this resolver
    '''</Summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.draft"
        End Get
    End Property

    'Gets the type info of this resolver
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "draft"
        End Get
    End Property


    Public Class action_pagesetup_draft
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, BooleanType.Id)
        End Sub


        'Detects if the action can handle the type of subject on the 
        'given scope and context with the parameters provided
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result tagged with the page-setup type id is accepted; for any other
            ' subject the action declines.
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' In the setter branch the value comes from accessor.value.BooleanVal after
                ' ScriptUtils.UndoubleQuotes, and it is assigned straight to the subject's Draft.
                Dim str = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim xsubject = accessor.prev.result.Obj
                xsubject.Draft = str
                ' After assignment the accessor's result is the previous step's result, which is
                ' the page-setup subject and not the boolean just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim xsubject = accessor.prev.result.Obj
                Dim result_obj = xsubject.Draft
                ' In the getter branch the current Draft value is wrapped by BooleanType.Result,
                ' matching the declared result type.
                accessor.result = BooleanType.Result(result_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
