' Resolves xlRowThenColumn on the element produced by XlApplyNamesOrderResolver to the fixed
' integer 1. InitializeMetadata adds a single nested action flagged ATTRIBUTE_GET. Its CanHandle
' lets through only parameterless access, and its Execute wraps 1 with Common.IntegerType.Result,
' stores it on the accessor and sets resolved. On the same subject, xlColumnThenRow yields 2, so
' the two names stay distinguishable by value.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lists the class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlRowThenColumnResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One read action, flagged ATTRIBUTE_GET.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep these ids aligned with SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlApplyNamesOrderType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' True only when no parameters are supplied.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlRowThenColumn XlApplyNamesOrder As XlApplyNamesOrder 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' No input affects the value, so every match yields 1.
            rtn = Common.IntegerType.Result(1)
            accessor.result = rtn
            ' Marking the accessor resolved reports the outcome through the accessor as well as
            ' through the return value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlRowThenColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlApplyNamesOrderType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Subject id "excel.xlapplynamesorder" followed by "xlrowthencolumn".
            Return "excel.xlapplynamesorder.xlrowthencolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' "constant" image key, shared with the other fixed-value resolvers.
            Return "constant"
        End Get
    End Property

End Class
