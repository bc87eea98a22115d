' Defines the web-formatting constants for scripts. XlWebFormattingResolver takes an Excel-typed
' subject and returns a payload-free Result tagged ExcelXlWebFormattingType.Id. Two value
' resolvers, All and None, take that tagged subject and return integers. Each class registers one
' nested action_noparam that accepts only when accessor.Has0Params is true. When executed, the
' action stores the Result on the accessor, marks it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' This value resolver's SubjectTypeIds names the category type produced by
''' XlWebFormattingResolver, which links the two steps.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWebFormattingAllResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant here and on the None resolver, versus None on the category resolver.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlWebFormattingAll"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlWebFormattingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The literal category prefix "excel.xlwebformatting." is followed by the lowercased
            ' Name.
            Return "excel.xlwebformatting.xlwebformattingall"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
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
            ' These ids must stay equal to SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlWebFormattingType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            ' This is the only registered action, so any access with parameters is declined.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(1).
            Dim res As Result = IntegerType.Result(1) ' xlWebFormattingAll = 1
            ' The same object ends up in accessor.result and in the return value, and resolved is
            ' set to True first.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' The second value resolver follows the same shape, with its own Name, Id and integer.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWebFormattingNoneResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlWebFormattingNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlWebFormattingType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlwebformatting.xlwebformattingnone"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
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
            ' Category type in, integer out, as with the All resolver.
            MyBase.New("noparam", attributes, ExcelXlWebFormattingType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A parameterless access yields IntegerType.Result(3). The two values in this file are
            ' 1 and 3, so no resolver here produces 2.
            Dim res As Result = IntegerType.Result(3) ' xlWebFormattingNone = 3
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This is the category step. Its ResultTypeIds equals the SubjectTypeIds of both value resolvers
''' in this file, and renaming either side breaks that link.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlWebFormattingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None, because this step yields a type-tagged Result with no integer literal.
        Dim a As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlWebFormatting"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlWebFormattingType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlwebformatting"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlwebformatting"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Excel-typed subject in, web-formatting category type out; that output is the input
            ' of both value actions.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlWebFormattingType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean

            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object

            ' A fresh Result is built with only TypeId set, so the category value carries nothing
            ' but its type tag.
            Dim res As New Result
            res.TypeId = ExcelXlWebFormattingType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
