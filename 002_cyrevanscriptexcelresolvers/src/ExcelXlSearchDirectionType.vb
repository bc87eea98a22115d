' Exposes the search direction names as script members through MEF exports. XlSearchDirection is
' looked up on the Excel subject and yields a valueless Result typed as the search-direction type.
' xlPrevious and xlNext declare that type as their subject and yield integers 2 and 1. Each
' resolver has one action that resolves only when no arguments are given; it writes the Result to
' the accessor and flags it resolved before returning it.
Imports System.ComponentModel.Composition

''' <summary>
''' The entry resolver of the search-direction chain, exported for discovery by the composition
''' container.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class XlSearchDirectionResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(0)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "XlSearchDirection"
        End Get
    End Property
    ''' <summary>
    ''' Must equal the SubjectTypeIds of xlPrevious and xlNext so that those constants apply to this
    ''' resolver's result.
    ''' </summary>
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlSearchDirectionType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' This id is the prefix of both constant ids below, for example
            ' "excel.xlsearchdirection.xlnext".
            Return "excel.xlsearchdirection"
        End Get
    End Property
    Overrides ReadOnly Property TypeId As String 'element type id
        Get
            Return Id
        End Get
    End Property
    Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlsearchdirection"
        End Get
    End Property

    Class action_noparam : Inherits common.ElementResolverAction
        Sub New(ByVal attributes As common.ResolverActionAttributes)
            ' Subject Excel and result search-direction type, mirroring the outer SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlSearchDirectionType.Id)
        End Sub
        Overloads Overrides Function CanHandle(resolver As common.IElementResolver, _
                                               scope As common.Scope, _
                                               context As common.ElementContext, _
                                               accessor As common.ElementAccessor) As Boolean
            ' Accepts only a bare member access; any use with arguments is declined.
            If accessor.Has0Params() Then Return True
            Return False
        End Function
        Overrides Function Execute(resolver As common.IElementResolver, _
                                   scope As common.Scope, _
                                   context As common.ElementContext, _
                                   accessor As common.ElementAccessor) As Object

            ' The result carries no value, only its type id, so it can serve as the subject for
            ' xlPrevious or xlNext.
            Dim res As New common.Result With {.TypeId = ExcelXlSearchDirectionType.Id}

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Constant resolver mapping the search-direction type to an integer; it uses attribute value 128
''' like the other constants.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlPreviousResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlPrevious"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This subject links the constant to XlSearchDirectionResolver's result type.
            Return ExcelXlSearchDirectionType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsearchdirection.xlprevious"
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
            ' The subject and result ids repeat the outer class's properties and must be changed
            ' together with them.
            MyBase.New("noparam", attributes, ExcelXlSearchDirectionType.Id, common.IntegerType.Id)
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

            ' xlPrevious yields 2, while xlNext below yields 1, so the two directions stay
            ' distinguishable.
            Dim res As common.Result = common.IntegerType.Result(2)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
''' <summary>
''' Same shape as xlPreviousResolver, differing only in Name, Id and the integer returned.
''' </summary>
<Export(GetType(common.IElementResolver))> Public Class xlNextResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_noparam(128)
        _actions.Add(action1)
    End Sub
    Overrides ReadOnly Property Name As String
        Get
            Return "xlNext"
        End Get
    End Property
    Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.IntegerType.Id
        End Get
    End Property
    Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlSearchDirectionType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlsearchdirection.xlnext"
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
            MyBase.New("noparam", attributes, ExcelXlSearchDirectionType.Id, common.IntegerType.Id)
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

            ' xlNext yields 1, stored on the accessor and returned as the resolved value.
            Dim res As common.Result = common.IntegerType.Result(1)

            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
