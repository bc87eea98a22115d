' Resolves xlValidAlertStop to the integer 1 when applied to a value typed
' ExcelXlDVAlertStyleType.Id. The nested action is the only path to that value: CanHandle admits
' parameterless access alone, and Execute stores an IntegerType result on the accessor, marks it
' resolved and returns it. InitializeMetadata must add the action, flagged Constant, to _actions.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported via MEF as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlValidAlertStopResolver
    Inherits AbstractExcelResolver

#Region "metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlValidAlertStop"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlDVAlertStyleType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id places this constant under excel.xldvalertstyle.
            Return "excel.xldvalertstyle.xlvalidalertstop"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlValidAlertStopResolver.Id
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
            MyBase.New("noparam", attributes, ExcelXlDVAlertStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then : Return True : End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Of the three alert-style constants this is the lowest: 1, against 2 for warning and
            ' 3 for information.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Constant attribute, as on the other integer members.
        Dim a As New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(a)
    End Sub
End Class
