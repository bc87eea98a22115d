' Resolves xlTimeLeadingZero on an element of type ExcelXlApplicationInternationalType.Id to the
' fixed integer 45. InitializeMetadata adds one nested action flagged ATTRIBUTE_GET. CanHandle
' accepts only parameterless access. Execute wraps 45 through Common.IntegerType.Result, places it
' on the accessor and marks it resolved. Scope, context and the resolver argument play no part in
' the value.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
''' MEF Export lets a container gather the class under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTimeLeadingZeroResolver : Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action, flagged ATTRIBUTE_GET.
        Dim action1 As New action_noparam(ATTRIBUTE_GET)
        Me._actions.Add(action1)
    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Mirrors SubjectTypeIds and ResultTypeIds below; change them together.
            MyBase.New("noparam", attributes, ExcelXlApplicationInternationalType.Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver _
                                 , ByVal scope As Scope _
                                 , ByVal context As ElementContext _
                                 , ByVal accessor As ElementAccessor) As Boolean
            ' True with no parameters, False otherwise.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ' [Property, ReadOnly] xlTimeLeadingZero Excel As XlApplicationInternational 
        Public Overrides Function Execute(ByVal resolver As IElementResolver _
                               , ByVal scope As Scope _
                               , ByVal context As ElementContext _
                               , ByVal accessor As ElementAccessor) As Object
            Dim rtn As Common.Result
            ' Fixed 45 for every matching call.
            rtn = Common.IntegerType.Result(45)
            accessor.result = rtn
            ' Setting resolved on the accessor tells the caller the lookup succeeded, alongside
            ' the returned value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTimeLeadingZero"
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
            ' Subject id followed by the lowercased name "xltimeleadingzero".
            Return "excel.xlapplicationinternational.xltimeleadingzero"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' "constant" image key, like the sibling constant resolvers.
            Return "constant"
        End Get
    End Property

End Class
