' Resolves the parameterless constant xlCmdList, whose subject is ExcelXlCmdTypeType.Id, to a
' fixed IntegerType value. The only action added in InitializeMetadata accepts calls without
' arguments. It records the integer on the accessor as the resolved result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlCmdListResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        'For Constant
        Dim noparam As New action_noparam(128UI)
        ' Uses 128UI like every constant resolver here.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCmdList"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This subject id ties the constant to the type that XlCmdTypeResolver resolves to.
            Return ExcelXlCmdTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcmdtype.xlcmdlist"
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
        ''' Returns False for any argument list.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: xlCmdList yields 5, the highest of the xlCmd constants shown. The
            ' result is set on the accessor, flagged resolved and returned.
            Dim result As Result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
