' Resolves the parameterless constant xlCmdSql, reached from a subject of type
' ExcelXlCmdTypeType.Id, to a fixed integer made by IntegerType.Result. Its single action accepts
' only calls without arguments. It stores the integer on the accessor as the resolved result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlCmdSqlResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        'For Constant
        Dim noparam As New action_noparam(128UI)
        ' The 128UI attribute is the one every constant resolver here passes.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCmdSql"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCmdTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Nests the constant under excel.xlcmdtype; TypeId returns the same string.
            Return "excel.xlcmdtype.xlcmdsql"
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
            MyBase.New("noparam", attributes, ExcelXlCmdTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Any argument makes this return False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: xlCmdSql gives 2. That result is placed on the accessor, marked
            ' resolved and returned.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
