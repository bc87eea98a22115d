' Exposes LeftFooter to scripts on two different subjects, with a different result type for each.
' On a page object, the value is wrapped as a header/footer element. On a page setup, it is a
' plain string that scripts can both read and assign. InitializeMetadata registers one action per
' subject, and each action's CanHandle matches only its own subject type id. The engine can
' therefore pick between them by the previous element's type. The resolver-level SubjectTypeIds
' and ResultTypeIds list both ids, joined by commas.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class LeftFooterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Two actions are registered because the same member name returns different kinds of value
        ' depending on whether the subject is a page or a page setup.
        Dim action As New action_page_leftfooter(0)
        _actions.Add(action)
        Dim action2 As New action_pagesetup_leftfooter(0)
        _actions.Add(action2)
    End Sub

    Public Class action_page_leftfooter
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("page", attributes, ExcelPageType.Id, ExcelHeaderFooterType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' Unlike the page-setup action, this one only reads. The value comes back as an
            ' object, not a string.
            Dim prop As Object = obj.LeftFooter
            accessor.result = ExcelHeaderFooterType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pagesetup_leftfooter
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is StringType here, in contrast to the header/footer type produced
            ' for a page subject.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            ' isSettingValue selects between an assignment such as pagesetup.LeftFooter = value
            ' and a plain read of the property.
            If accessor.isSettingValue Then
                ' The incoming text passes through ScriptUtils.UndoubleQuotes before it reaches
                ' the late-bound property.
                Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.LeftFooter = val
                ' After an assignment, the result stays the page-setup element rather than the new
                ' text, so the chain still refers to the object that was changed.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim prop As Object = obj.LeftFooter
                ' CStr converts the late-bound value so that StringType.Result receives a String.
                accessor.result = StringType.Result(CStr(prop))
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LeftFooter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The two ids are joined with a comma in the same order as the actions registered
            ' above: page first, then page setup.
            Return ExcelPageType.Id & "," & ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Result ids are listed in the same order as the subject ids, so the first entry pairs
            ' page with header/footer and the second pairs page setup with string.
            Return ExcelHeaderFooterType.Id & "," & StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.leftfooter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "leftfooter"
        End Get
    End Property
End Class
