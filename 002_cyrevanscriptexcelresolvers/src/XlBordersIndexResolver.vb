' Lets a script read XlBordersIndex from an Excel subject. The class is exported to MEF as an
' IElementResolver and registers one action that accepts only a reference with no arguments. That
' action returns a Result carrying just ExcelXlBordersIndexType.Id. That id is the subject type
' declared by the xlEdge, xlInside and xlDiagonal resolvers, and those resolvers turn the next
' member into an integer.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class XlBordersIndexResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes ResolverActionAttributes.None; the constant resolvers that take this type as
        ' their subject pass NeedExpand.
        Dim XlBordersIndexAction = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(XlBordersIndexAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlBordersIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlBordersIndexType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlbordersindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlbordersindex"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlBordersIndexType.Id mirror SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlBordersIndexType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params = True Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No value is stored, only the type id, so a number appears only after one of the
            ' constant resolvers runs on this result.
            Dim r = New Result()
            r.TypeId = ExcelXlBordersIndexType.Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
