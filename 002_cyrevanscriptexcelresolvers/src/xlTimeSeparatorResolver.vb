' Resolves xlTimeSeparator on an element of type ExcelXlApplicationInternationalType.Id to the
' fixed integer 18. InitializeMetadata registers one nested action flagged ATTRIBUTE_GET. Its
' CanHandle admits only zero-parameter access. Its Execute wraps 18 with
' Common.IntegerType.Result, stores it on the accessor and sets resolved. No input from the script
' changes the value returned.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute exposes the class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTimeSeparatorResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ATTRIBUTE_GET flags the lone action as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep the subject and result ids equal to SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Calls with arguments get False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlTimeSeparator Excel As XlApplicationInternational 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Literal 18, the same for every matching call.
            rtn = Common.IntegerType.Result(18)
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTimeSeparator"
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
            ' "excel.xlapplicationinternational" plus "xltimeseparator", the Name lowercased.
            Return "excel.xlapplicationinternational.xltimeseparator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Shared "constant" image key.
            Return "constant"
        End Get
    End Property

End Class
