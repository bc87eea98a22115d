' Provides the ExcelXlSortMethodType element for an ExcelType subject. A zero-argument reference
' runs the only registered action, which builds a Result tagged with this type id, stores it on
' the accessor and returns it. xlPinYin (1) and xlStroke (2) use this type as their subject. The
' class reaches the resolver set through its MEF export. InitializeMetadata must populate
' _actions, and its type ids must match those used by the action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlSortMethodResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The None attribute, rather than Constant, distinguishes this type element from the value
        ' resolvers under it.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlSortMethod"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Mirrors the result type given to action_noparam below and the TypeId assigned in
            ' Execute.
            Return ExcelXlSortMethodType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The constants under this type prefix their ids with this string, as in
            ' "excel.xlsortmethod.xlpinyin".
            Return "excel.xlsortmethod"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The key is per type here, while every constant resolver in this document uses
            ' "constant".
            Return "xlsortmethod"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSortMethodType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the zero-parameter shape is taken; all other shapes are declined by this
            ' action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            '------- resolve or create result
            Dim result As New Result()
            ' A fresh Result is created per call and carries the type id only.
            result.TypeId = ExcelXlSortMethodType.Id

            '------- set result for further resolver and processor usage
            accessor.result = result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
