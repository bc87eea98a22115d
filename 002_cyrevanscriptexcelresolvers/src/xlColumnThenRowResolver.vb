' Resolves xlColumnThenRow on the element produced by XlApplyNamesOrderResolver to the fixed
' integer 2. InitializeMetadata registers one nested action flagged ATTRIBUTE_GET. Its CanHandle
' accepts only zero-parameter access, and its Execute wraps 2 through Common.IntegerType.Result,
' writes it to the accessor and marks it resolved. Its sibling xlRowThenColumn returns 1 on the
' same subject, so each name maps to a distinct integer.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export lets composition discover the class as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlColumnThenRowResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ATTRIBUTE_GET flags the only action as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject ExcelXlApplyNamesOrderType.Id matches SubjectTypeIds and is the result
            ' type of XlApplyNamesOrderResolver.
            MyBase.New("noparam", attributes, ExcelXlApplyNamesOrderType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Arguments make this False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlColumnThenRow XlApplyNamesOrder As XlApplyNamesOrder 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Fixed 2, independent of scope, context and accessor contents.
            rtn = Common.IntegerType.Result(2)
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlColumnThenRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlApplyNamesOrderType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "excel.xlapplynamesorder" extended with the lowercased name.
            Return "excel.xlapplynamesorder.xlcolumnthenrow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shared "constant" image key.
            Return "constant"
        End Get
    End Property

End Class
