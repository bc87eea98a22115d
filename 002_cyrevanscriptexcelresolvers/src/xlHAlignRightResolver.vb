' Exposes the script constant xlHAlignRight as a MEF-exported resolver applied to
' ExcelXlHAlignType subjects. Its single noparam action accepts only parameterless access and
' resolves to the integer -4152.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Member resolver under the excel.xlhalign prefix. It is structured like the other constant
''' resolvers, but its value is negative.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHAlignRightResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHAlignRight"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhalign.xlhalignright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' The differently cased name still binds to this class, so TypeId returns
            ' excel.xlhalign.xlhalignright.
            Return XlHAlignRightResolver.Id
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
            MyBase.New("noparam", attributes, ExcelXlHAlignType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only for zero parameters; any argument makes the action decline.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' The value is -4152 rather than a small index. IntegerType.Result is given the signed
            ' integer as it stands, and the accessor stores and returns it with resolved set.
            rv = IntegerType.Result(-4152)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
