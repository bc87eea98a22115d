' Exports msoBlogNoCategories to MEF as an IElementResolver constant under the
' MsoBlogCategorySupport type, resolving to an integer. InitializeMetadata adds one action_noparam
' created with EnumConstant. Its CanHandle admits an accessor only when Has0Params is True.
' Execute wraps a fixed number via IntegerType.Result and writes it to accessor.result. It then
' sets accessor.resolved and returns the same value. Its Id joins the parent type id
' office.msoblogcategorysupport and the lowercased constant name with a dot.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBlogNoCategoriesResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses EnumConstant, unlike the type resolver for MsoBlogCategorySupport, which uses None.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBlogNoCategories"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' IntegerType.Id as result means scripts see a number, not a category-support value.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoBlogCategorySupportType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoblogcategorysupport.msoblognocategories"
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
            ' The order is subject id first, then result id, matching the outer SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, OfficeMsoBlogCategorySupportType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value is fixed at 0. None of the method's inputs besides accessor are touched,
            ' and accessor only receives the result.
            Dim res As Result = IntegerType.Result(0)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
