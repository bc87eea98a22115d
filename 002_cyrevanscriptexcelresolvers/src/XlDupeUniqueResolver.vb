' Makes XlDupeUnique resolvable on an Excel subject, returning a valueless Result typed
' ExcelXlDupeUniqueType.Id. The xlDuplicate and xlUnique resolvers take that type id as their
' subject, so this result is the intermediate a script goes through before getting their integer
' constants. A single parameterless-only action does the work; InitializeMetadata adds it to
' _actions, flagged ResolverActionAttributes.None rather than Constant.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export so an IElementResolver import can discover the resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlDupeUniqueResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlDupeUnique"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlDupeUniqueType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldupeunique"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlDupeUniqueResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xldupeunique"
        End Get
    End Property
#End Region
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDupeUniqueType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Access with any arguments falls through to False, so only bare references are taken.
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim r As New Result()
            r.TypeId = ExcelXlDupeUniqueType.Id
            ' The Result is stored on the accessor and resolved set before the same object is
            ' returned.
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.None)
        Me._actions.Add(a)
    End Sub
End Class
