' Resolves xlWeekdayNameChars on an element of type ExcelXlApplicationInternationalType.Id to the
' fixed integer 31. InitializeMetadata adds one nested action flagged ATTRIBUTE_GET. CanHandle
' accepts only parameterless access. Execute wraps 31 through Common.IntegerType.Result, stores it
' on the accessor and marks it resolved. The resolver, scope and context arguments are never read.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lists the class under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlWeekdayNameCharsResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action, flagged ATTRIBUTE_GET as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keep these ids in step with SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Any argument causes refusal.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlWeekdayNameChars Excel As XlApplicationInternational 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Literal 31 for every matching call.
            rtn = Common.IntegerType.Result(31)
            accessor.result = rtn
            ' Marking the accessor resolved lets the caller see the outcome on the accessor as
            ' well as in the return value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlWeekdayNameChars"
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
            ' Subject id followed by the lowercased name "xlweekdaynamechars".
            Return "excel.xlapplicationinternational.xlweekdaynamechars"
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
