' Exports msoBlogOneCategory through MEF as a constant member whose subject type is
' OfficeMsoBlogCategorySupportType.Id and whose result is an integer. One action_noparam with
' EnumConstant is registered in InitializeMetadata. CanHandle returns True only when the accessor
' carries no parameters. Execute then builds the integer with IntegerType.Result, stores it on the
' accessor, marks it resolved and returns it. The Id is office.msoblogcategorysupport followed by
' the lowercased constant name.
Imports System.ComponentModel
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class msoBlogOneCategoryResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' EnumConstant distinguishes this constant's action from the None passed by
        ' MsoBlogCategorySupportResolver.
        Dim noparam As New action_noparam(ResolverActionAttributes.EnumConstant)
        _actions.Add(noparam)
    End Sub


    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBlogOneCategory"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the category-support type, shared with msoBlogNoCategories and
            ' msoBlogMultipleCategories.
            Return OfficeMsoBlogCategorySupportType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msoblogcategorysupport.msoblogonecategory"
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
            ' These ids repeat SubjectTypeIds and ResultTypeIds; edit both places together.
            MyBase.New("noparam", attributes, OfficeMsoBlogCategorySupportType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Always yields integer 1, whatever the scope or context, and the accessor ends up
            ' resolved with it.
            Dim res As Result = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
