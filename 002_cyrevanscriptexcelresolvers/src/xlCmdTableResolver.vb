' Resolves the parameterless constant xlCmdTable, under the subject type ExcelXlCmdTypeType.Id, to
' a fixed IntegerType value. InitializeMetadata registers one action. That action checks for an
' empty argument list, builds the integer and records it on the accessor.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlCmdTableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        'For Constant
        Dim noparam As New action_noparam(128UI)
        ' Registered with 128UI, as all constant resolvers here are.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCmdTable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Matches the result type of XlCmdTypeResolver, linking this constant to the XlCmdType
            ' element.
            Return ExcelXlCmdTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcmdtype.xlcmdtable"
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
        ''' Returns False whenever arguments are given.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: xlCmdTable yields 3. The result is stored on the accessor, flagged
            ' resolved and returned as the same object.
            Dim result As Result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
