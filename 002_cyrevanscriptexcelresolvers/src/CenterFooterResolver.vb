' Resolves CenterFooter for two subject kinds that give different results. On an ExcelPageType
' value it reads an ExcelHeaderFooterType object; on an ExcelPageSetupType value it reads or
' assigns a string. InitializeMetadata registers one action per kind, and the engine picks between
' them through CanHandle, which compares the previous step's TypeId. The chosen Execute then works
' on the wrapped object by late binding. Only the page-setup action has an assignment path, and it
' returns the page-setup result so chaining stays on that subject.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.img
Imports cyrevan.script.engine
Imports cyrevan.script.excel.helpers

<Export(GetType(IElementResolver))>
Public Class CenterFooterResolver
Inherits AbstractExcelResolver


    ''' <summary>
    ''' Page is registered first and page setup second, matching the order of ids in both
    ''' SubjectTypeIds and ResultTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_page_centerfooter As New action_page_centerfooter(ResolverActionAttributes.None)
        _actions.Add(action_page_centerfooter)
        Dim action_pagesetup_centerfooter As New action_pagesetup_centerfooter(ResolverActionAttributes.None)
        _actions.Add(action_pagesetup_centerfooter)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CenterFooter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPageType.Id + "," + ExcelPageSetupType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Lists both possible results, header-footer then string. The pairing of each result
            ' with its subject is held by each action's constructor, not by this string.
            Return ExcelHeaderFooterType.Id + "," + StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.centerfooter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CenterFooterResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "centerfooter"
        End Get
    End Property

    Public Class action_page_centerfooter
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("page", attributes, ExcelPageType.Id, ExcelHeaderFooterType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Taken only for a previous result typed ExcelPageType; a page-setup subject falls to
            ' the second action.
            If (accessor.prev.result.TypeId = ExcelPageType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' In the page case the member yields an object, which is wrapped as
            ' ExcelHeaderFooterType; this action only reads.
            Dim retVal As Object = subject.CenterFooter
            accessor.result = ExcelHeaderFooterType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_pagesetup_centerfooter
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPageSetupType.Id) Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' For a page-setup assignment, StrVal goes through UndoubleQuotes and is stored by
                ' late binding, and the result stays the page-setup value.
                Dim newVal As String = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)

                Dim subject As Object = accessor.prev.result.Obj
                subject.CenterFooter = newVal

                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                ' The page-setup read uses the same member name but wraps the value as a
                ' StringType result.
                Dim retVal As Object = subject.CenterFooter
                accessor.result = StringType.Result(retVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
