' Resolves the xlLinkTypeOLELinks member of an ExcelXlLinkTypeType value to the integer 2. It is
' the sibling of xlLinkTypeExcelLinks under XlLinkTypeResolver's result type and differs from it
' only in its name, its id and the number returned. It has a single Hidden, parameterless action.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlLinkTypeOLELinksResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This member's action is Hidden, unlike the Normal action of its parent type resolver.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLinkTypeOLELinks"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is an integer value.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both link-type members declare this subject, which is the result type of
            ' XlLinkTypeResolver.
            Return ExcelXlLinkTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id is formed from the parent prefix excel.xllinktype and the lowercased member
            ' name.
            Return "excel.xllinktype.xllinktypeolelinks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the static Id, so the two cannot diverge.
            Return xlLinkTypeOLELinksResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids here echo the resolver's properties.
            MyBase.New("noparam", attributes, ExcelXlLinkTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a parameterless access makes this action applicable.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Traced: a bare access returns an integer result of 2 on every call; the same value
            ' appears under xlListConflict, but on a separate subject type.
            Dim result = IntegerType.Result(2)

            ' The accessor holds the result and the resolved flag before it is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
