' Resolves the parameterless element XlCmdType on an Excel subject to a result that carries only
' the type id ExcelXlCmdTypeType.Id and no value. That id is the subject type of the xlCmdCube,
' xlCmdDefault, xlCmdList, xlCmdSql and xlCmdTable resolvers, so a script moves from the Excel
' object to XlCmdType and then to one of those integer constants.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' The MEF Export publishes the class under the IElementResolver contract so a composition
''' container can find it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlCmdTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attribute value 0 differs from the 128UI that every constant resolver here passes.
        Dim noparam As New action_noparam(0)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlCmdType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCmdTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcmdtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcmdtype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCmdTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Sets only TypeId, then stores the Result on the accessor, flags it resolved and returns
        ''' that same object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim result As New Result()
            result.TypeId = ExcelXlCmdTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
