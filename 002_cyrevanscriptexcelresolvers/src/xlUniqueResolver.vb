' Resolves xlUnique to the integer 0 on a subject typed ExcelXlDupeUniqueType.Id, making it the
' sibling of xlDuplicate, which yields 1 on the same subject. Resolution goes through one nested
' action that refuses any access with parameters and writes an IntegerType result to the accessor.
' That action is added to _actions, flagged Constant, by InitializeMetadata.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Discovered through MEF as an IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlUniqueResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlUnique"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlDupeUniqueType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldupeunique.xlunique"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlUniqueResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
#End Region
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelXlDupeUniqueType.Id and result IntegerType.Id match the resolver's
            ' metadata above.
            MyBase.New("noparam", attributes, ExcelXlDupeUniqueType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Zero is a real value here, not an unset default: IntegerType.Result(0) still
            ' produces a Result that is marked resolved.
            Dim r As Result = IntegerType.Result(0)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant, like every integer member resolver here.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
