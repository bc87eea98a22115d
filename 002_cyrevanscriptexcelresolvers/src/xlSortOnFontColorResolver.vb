' Resolves xlSortOnFontColor on the ExcelXlSortOnType subject to the integer 2. The class enters
' the resolver set through its MEF export. InitializeMetadata places one Constant action in the
' inherited list, and CanHandle restricts that action to zero-argument references. Execute builds
' the integer, stores it on the accessor, sets resolved and returns it. Its siblings return 1
' (xlSortOnCellColor) and 3 (xlSortOnIcon).
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlSortOnFontColorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant, the same flag every integer-valued resolver here uses.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSortOnFontColor"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Integer, consistent with the IntegerType.Result built in Execute.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlSortOnType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The shared "excel.xlsorton" prefix followed by the lower-case constant name.
            Return "excel.xlsorton.xlsortonfontcolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A generic key shared by all the constants rather than one per name.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlSortOnType.Id, IntegerType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters is required; anything else is declined.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            '------- create result
            Dim result As Result = IntegerType.Result(2)

            '------- set result for further resolver and processor usage
            accessor.result = result
            ' Set after accessor.result holds the 2, and that stored result is returned.
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
