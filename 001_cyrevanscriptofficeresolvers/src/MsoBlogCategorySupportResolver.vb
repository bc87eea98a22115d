' Exports an MsoBlogCategorySupport resolver for MEF composition under IElementResolver. Given a
' subject of the Office type, it yields a value-less Result whose TypeId is
' OfficeMsoBlogCategorySupportType.Id. InitializeMetadata registers a single action_noparam. The
' action accepts only parameterless accessors, and Execute attaches the typed Result to the
' accessor before flagging it resolved. msoBlogNoCategoriesResolver, msoBlogOneCategoryResolver
' and msoBlogMultipleCategoriesResolver each declare this type id as their subject.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoBlogCategorySupportResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are None here, while the three constant resolvers under this type pass
        ' EnumConstant.
        Dim noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoBlogCategorySupport"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoBlogCategorySupportType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoblogcategorysupport"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "msoblogcategorysupport"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' OfficeType.Id as subject and OfficeMsoBlogCategorySupportType.Id as result mirror
            ' the outer properties. A change to one side must be repeated on the other.
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoBlogCategorySupportType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' No value is attached, only the type id. accessor.result and the return value refer
            ' to the same Result.
            Dim res As New Result()
            res.TypeId = OfficeMsoBlogCategorySupportType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
