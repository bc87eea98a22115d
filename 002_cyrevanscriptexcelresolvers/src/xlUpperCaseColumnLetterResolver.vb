' Resolves xlUpperCaseColumnLetter on an element of type ExcelXlApplicationInternationalType.Id to
' the fixed integer 7. InitializeMetadata registers one nested action flagged ATTRIBUTE_GET.
' CanHandle passes only parameterless access. Execute wraps 7 with Common.IntegerType.Result,
' records it on the accessor and marks it resolved. xlArrangeStyleCascade also yields 7 under a
' different subject, so the subject type keeps the two lookups apart.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export registers the class as an IElementResolver export.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUpperCaseColumnLetterResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One read action, flagged ATTRIBUTE_GET.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids mirror SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters only.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlUpperCaseColumnLetter Excel As XlApplicationInternational 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Fixed 7; the inputs are ignored.
            rtn = Common.IntegerType.Result(7)
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUpperCaseColumnLetter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlApplicationInternationalType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Subject id "excel.xlapplicationinternational" plus the lowercased name.
            Return "excel.xlapplicationinternational.xluppercasecolumnletter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' "constant" image key shared by the fixed-value resolvers.
            Return "constant"
        End Get
    End Property

End Class
