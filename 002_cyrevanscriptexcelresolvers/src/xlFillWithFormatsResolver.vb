' Adds the xlFillWithFormats constant as a MEF-exported IElementResolver whose subject is the
' ExcelXlFillWithType produced by XlFillWithResolver. Its single action accepts only a reference
' with no parameters. It answers with the integer -4122, which it stores on the accessor, flags as
' resolved and returns.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlFillWithFormatsResolver
    Inherits AbstractExcelResolver

    Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares the fill-with type as the subject and an integer as the result, the same
            ' pair that SubjectTypeIds and ResultTypeIds report below.
            MyBase.New("noparam", attributes, ExcelXlFillWithType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A reference with parameters makes CanHandle return False, so this action declines
            ' it.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' IntegerType.Result wraps -4122 as an integer-typed result, and setting resolved
            ' afterwards marks the accessor as finished.
            accessor.result = IntegerType.Result(-4122)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Attribute value 128, as in every other constant-member resolver in these files.
        _actions.Add(New action_noparam(128))
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFillWithFormats"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFillWithType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Nested under excel.xlfillwith, the Id of XlFillWithResolver.
            Return "excel.xlfillwith.xlfillwithformats"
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
End Class
