' Makes XlDVType resolvable on an Excel subject, yielding a result typed ExcelXlDVTypeType.Id. The
' xlValidate* resolvers (Custom, Date, Decimal, InputOnly, List, TextLength, Time, WholeNumber)
' take that type id as their subject, so the marker value returned here is the step a script
' passes through to reach those integers. The one nested action accepts only parameterless access
' and is put into _actions by InitializeMetadata.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF export under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlDVTypeResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlDVType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlDVTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xldvtype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlDVTypeResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xldvtype"
        End Get
    End Property
#End Region
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments mirror the resolver metadata: the subject ExcelType.Id first, then the
            ' result type id.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlDVTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only the type id is set; the Result holds no value of its own.
            Dim r As New Result()
            r.TypeId = ExcelXlDVTypeType.Id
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
