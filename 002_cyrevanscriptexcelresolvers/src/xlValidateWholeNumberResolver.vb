' Resolves xlValidateWholeNumber to the integer 1 on a subject typed ExcelXlDVTypeType.Id, one
' below xlValidateDecimal at 2. Its one nested action accepts only parameterless access, builds an
' IntegerType result, stores it on the accessor, marks the accessor resolved and returns the
' stored object. InitializeMetadata registers the action under the Constant attribute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export so composition can find this IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlValidateWholeNumberResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValidateWholeNumber"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the XlDVType result type, not ExcelType.
            Return ExcelXlDVTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldvtype.xlvalidatewholenumber"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlValidateWholeNumberResolver.Id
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
            ' Declines any access that carries arguments.
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Shares the value 1 with xlDuplicate and xlValidAlertStop, each on a different
            ' subject type.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant flag, as on the other xlValidate* resolvers.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
