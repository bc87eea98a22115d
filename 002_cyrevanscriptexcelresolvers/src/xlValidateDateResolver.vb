' Resolves xlValidateDate to the integer 4 when applied to a value typed ExcelXlDVTypeType.Id; its
' neighbours by value are xlValidateList at 3 and xlValidateTime at 5. The single nested action
' handles only parameterless access, writing an IntegerType result to the accessor and setting
' resolved before returning it. InitializeMetadata adds the action to _actions with the Constant
' attribute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF for discovery as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlValidateDateResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValidateDate"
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
            ' The id nests under XlDVType's excel.xldvtype.
            Return "excel.xldvtype.xlvalidatedate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlValidateDateResolver.Id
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
            ' A reference that passes parameters is declined.
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: xlValidateDate on an XlDVType value resolves to an integer Result holding
            ' 4.
            Dim r As Result = IntegerType.Result(4)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant attribute, as on the sibling constants.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
