' Exports msoBlogMultipleCategories as an integer constant whose subject type is
' OfficeMsoBlogCategorySupportType.Id. MEF finds it as an IElementResolver. InitializeMetadata
' adds a single action_noparam marked EnumConstant. That action accepts only accessors without
' parameters. Execute obtains the number from IntegerType.Result, stores it on the accessor, flags
' it resolved and returns it. The dotted Id places the lowercased constant name under
' office.msoblogcategorysupport, the same prefix used by its sibling constants msoblognocategories
' and msoblogonecategory.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBlogMultipleCategoriesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Marked EnumConstant; MsoBlogCategorySupportResolver passes None for its type action.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBlogMultipleCategories"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the category-support type, so this constant is reached from an
            ' MsoBlogCategorySupport result rather than from the Office type directly.
            Return OfficeMsoBlogCategorySupportType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoblogcategorysupport.msoblogmultiplecategories"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids repeat SubjectTypeIds and ResultTypeIds and must be changed
            ' along with them.
            MyBase.New("noparam", attributes, OfficeMsoBlogCategorySupportType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns the fixed integer 2 and ignores resolver, scope and context.
            Dim res As Result = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
