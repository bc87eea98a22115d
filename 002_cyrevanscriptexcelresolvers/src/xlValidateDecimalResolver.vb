' Resolves xlValidateDecimal to the integer 2 on a subject typed ExcelXlDVTypeType.Id, one step
' above xlValidateWholeNumber at 1. The only action accepts parameterless access alone; Execute
' creates the value with IntegerType.Result, puts it in accessor.result, marks the accessor
' resolved and returns the same Result. InitializeMetadata must register that action, flagged
' Constant, for the resolver to have any behavior.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlValidateDecimalResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValidateDecimal"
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
            Return "excel.xldvtype.xlvalidatedecimal"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlValidateDecimalResolver.Id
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
            ' False for any access with arguments.
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Shares the value 2 with xlValidAlertWarning, though the two resolve on different
            ' subject types.
            Dim r As Result = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant, like the sibling constants.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
