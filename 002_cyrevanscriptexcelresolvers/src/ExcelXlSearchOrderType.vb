' Exposes two search-order constants, xlByColumns and xlByRows, as integer-valued script members
' through MEF exports. Both declare ExcelXlSearchOrderType.Id as their subject type, so they apply
' to values of that type rather than to Excel directly. Each registers one action that accepts
' only a use without arguments; it writes an integer Result to the accessor and marks it resolved.
Imports System.ComponentModel.Composition

''' <summary>
''' Constant resolver from the search-order type to an integer, with attribute value 128 like the
''' other constants.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlByColumnsResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlByColumns"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the search-order type; this constant applies to a value carrying that
            ' type id.
            Return ExcelXlSearchOrderType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is "excel.xlsearchorder" followed by a dot and the lower-case constant name.
            Return "excel.xlsearchorder.xlbycolumns"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' The subject and result ids here must stay equal to the outer SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlSearchOrderType.Id, common.IntegerType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            ' Only the no-argument form qualifies; xlByColumns used with any argument is declined.
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' xlByColumns yields 2, while xlByRows below yields 1.
            Dim res As common.Result = common.IntegerType.Result(2)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Same structure as xlByColumnsResolver, with its own Name, Id and integer.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlByRowsResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlByRows"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSearchOrderType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsearchorder.xlbyrows"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSearchOrderType.Id, common.IntegerType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' xlByRows yields 1. The result is stored on the accessor before resolved is set, and
            ' the same object is returned.
            Dim res As common.Result = common.IntegerType.Result(1)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
