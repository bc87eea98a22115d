' Resolves xlThousandsSeparator on an element of type ExcelXlApplicationInternationalType.Id to
' the fixed integer 4. InitializeMetadata registers one nested action flagged ATTRIBUTE_GET. Its
' CanHandle admits only zero-parameter access. Its Execute wraps 4 with Common.IntegerType.Result,
' stores it on the accessor and marks it resolved. Several resolvers in this set share this
' subject type, each returning its own literal.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export publishes the class as an IElementResolver for composition.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlThousandsSeparatorResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ATTRIBUTE_GET marks this single action as a read.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids must match SubjectTypeIds and ResultTypeIds below.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes the action decline.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlThousandsSeparator Excel As XlApplicationInternational 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Fixed literal 4; no input is read.
            rtn = Common.IntegerType.Result(4)
            accessor.result = rtn
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlThousandsSeparator"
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
            ' "excel.xlapplicationinternational" plus the lowercased name "xlthousandsseparator".
            Return "excel.xlapplicationinternational.xlthousandsseparator"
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
