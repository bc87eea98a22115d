' Resolves xlUpperCaseRowLetter on an element of type ExcelXlApplicationInternationalType.Id to
' the fixed integer 6. InitializeMetadata registers one nested action flagged ATTRIBUTE_GET. Its
' CanHandle admits only zero-parameter access. Its Execute wraps 6 with Common.IntegerType.Result,
' stores it on the accessor and flags it resolved. The neighbouring xlUpperCaseColumnLetter
' returns 7 on the same subject.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export makes the class discoverable under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlUpperCaseRowLetterResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ATTRIBUTE_GET marks the single action as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids must agree with SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' True for zero parameters and False when any are passed.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlUpperCaseRowLetter Excel As XlApplicationInternational 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Constant 6 regardless of scope or context.
            rtn = Common.IntegerType.Result(6)
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUpperCaseRowLetter"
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
            ' For example "excel.xlapplicationinternational" with "xluppercaserowletter" appended.
            Return "excel.xlapplicationinternational.xluppercaserowletter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses the shared "constant" image key.
            Return "constant"
        End Get
    End Property

End Class
