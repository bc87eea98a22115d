' Resolves xlArrangeStyleCascade on an element of type ExcelXlArrangeStyleType.Id to the fixed
' integer 7. InitializeMetadata registers one nested action flagged ATTRIBUTE_GET. CanHandle
' admits only zero-parameter access. Execute wraps 7 with Common.IntegerType.Result, stores it on
' the accessor and marks it resolved. Integer 7 is also returned by xlUpperCaseColumnLetter under
' a different subject type, so the subject id is what separates the two.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export publishes the class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlArrangeStyleCascadeResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action, flagged ATTRIBUTE_GET as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the XlArrangeStyle type and the result is integer, mirroring
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlArrangeStyleType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Parameterless access only.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlArrangeStyleCascade XlArrangeStyle As XlArrangeStyle 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' No input is consulted, so the result is always 7.
            rtn = Common.IntegerType.Result(7)
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlArrangeStyleCascade"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlArrangeStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' "excel.xlarrangestyle" plus the lowercased name "xlarrangestylecascade".
            Return "excel.xlarrangestyle.xlarrangestylecascade"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses the "constant" image key like the other fixed-value resolvers.
            Return "constant"
        End Get
    End Property

End Class
