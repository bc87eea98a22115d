Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlCmdDefaultResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        'For Constant
        Dim noparam As New action_noparam(128UI)
        ' The 128UI attribute is shared by every constant resolver here.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCmdDefault"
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
            ' The dotted Id runs excel, xlcmdtype, xlcmddefault, and TypeId returns it as is.
            Return "excel.xlcmdtype.xlcmddefault"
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
        ''' Returns False whenever arguments are present, and no other action is registered.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: xlCmdDefault gives 4. Among the xlCmd constants shown, Cube is 1, Sql
            ' 2, Table 3, Default 4 and List 5, so each value is distinct.
            Dim result As Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
