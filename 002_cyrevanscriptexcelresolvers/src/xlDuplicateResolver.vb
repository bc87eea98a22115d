' Resolves xlDuplicate as the integer constant 1 when applied to a value typed
' ExcelXlDupeUniqueType.Id, the type produced by the XlDupeUnique resolver. The one nested action
' accepts only parameterless access, builds the Result through IntegerType.Result, and stores it
' on the accessor with resolved set. InitializeMetadata registers that action with the Constant
' attribute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDuplicateResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDuplicate"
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
            Return "excel.xldupeunique.xlduplicate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlDuplicateResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shares the image key constant with the other integer member resolvers in this set.
            Return "constant"
        End Get
    End Property
#End Region
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlDupeUniqueType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: a script reading xlDuplicate on an XlDupeUnique value gets
            ' IntegerType.Result(1), an integer result holding 1.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant flag here, versus None on the enum-type resolvers.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
