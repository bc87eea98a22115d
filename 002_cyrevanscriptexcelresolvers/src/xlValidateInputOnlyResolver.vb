' Resolves xlValidateInputOnly to the integer 0, the lowest of the xlValidate* constants, on a
' subject typed ExcelXlDVTypeType.Id. Its one nested action admits only parameterless access and
' records an IntegerType result on the accessor with resolved set, returning that same object.
' InitializeMetadata adds the action to _actions under the Constant attribute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export so the resolver is found through IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlValidateInputOnlyResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValidateInputOnly"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlDVTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Dotted id under excel.xldvtype, the XlDVType resolver's id.
            Return "excel.xldvtype.xlvalidateinputonly"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlValidateInputOnlyResolver.Id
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
            MyBase.New("noparam", attributes, ExcelXlDVTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a bare reference, with zero parameters, is handled.
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Zero here is the resolved value itself, not an unset default; resolved is still set
            ' to True.
            Dim r As Result = IntegerType.Result(0)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant attribute, as on the other xlValidate* resolvers.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
