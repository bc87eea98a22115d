' Resolves xlValidateList to the integer 3 when applied to a value typed ExcelXlDVTypeType.Id,
' which the XlDVType resolver produces. The nested action is the sole path to that value: it
' declines access with parameters, then stores an IntegerType result on the accessor, flags it
' resolved and returns it. InitializeMetadata registers the action with the Constant attribute.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlValidateListResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValidateList"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject must carry the XlDVType type id.
            Return ExcelXlDVTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldvtype.xlvalidatelist"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlValidateListResolver.Id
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
            ' Any argument count above zero makes CanHandle return False.
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: reading xlValidateList on an XlDVType value yields an integer Result of 3.
            Dim r As Result = IntegerType.Result(3)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant flag, matching its xlValidate* siblings.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
