' Gives scripts access to a protection object's AllowEditRanges collection. This resolver derives
' from AbstractExcelCollectionResolver rather than AbstractExcelResolver, matching its
' collection-typed result. One action is registered; its CanHandle accepts the call only when the
' previous chain result is a protection object. Execute reads the property and wraps it in the
' allow-edit-ranges type, so later links in the chain can work on that collection.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class AllowEditRangesResolver
    Inherits AbstractExcelCollectionResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the only action registered, so protection is the only subject type listed.
        Dim action_protection_alloweditranges As New action_protection_alloweditranges(Nothing)
        _actions.Add(action_protection_alloweditranges)
    End Sub
    '''<summary>protection.alloweditranges </summary>
    Public Class action_protection_alloweditranges
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            ' The declared result is the allow-edit-ranges type, not a boolean, so later steps see
            ' a collection-typed result.
            MyBase.New("protection", attributes, ExcelProtectionType.Id, ExcelAllowEditRangesType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelProtectionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim element = accessor.prev.result.Obj

            ' The property is read with no parameters and no isSettingValue check.
            Dim result = element.AllowEditRanges

            ' Wrapping the value with ExcelAllowEditRangesType.Result gives the next link in the
            ' chain the type id it needs to match.
            accessor.result = ExcelAllowEditRangesType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AllowEditRanges"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelProtectionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelAllowEditRangesType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.alloweditranges"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "alloweditranges"
        End Get
    End Property

End Class
