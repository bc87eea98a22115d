' Resolves the name XlCopyPictureFormat on the Excel subject type into a value typed as the
' copy-picture-format type. The single action accepts only argument-free uses and returns a Result
' that carries a type id but no value. That id is the subject type id used by xlBitmap and
' xlPicture, which links the group to its constant members.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "xlCopyPictureFormat"
<Export(GetType(IElementResolver))>
Public Class XlCopyPictureFormatResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.None, unlike the Constant flag on the member resolvers.
        Dim act As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlCopyPictureFormat"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCopyPictureFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcopypictureformat"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcopypictureformat"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlCopyPictureFormatType.Id mirror
            ' SubjectTypeIds and ResultTypeIds above and must be changed together with them.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCopyPictureFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new Result with only TypeId set: no value is attached, so a reader gets the type
            ' marker rather than a number.
            Dim res As New Result
            res.TypeId = ExcelXlCopyPictureFormatType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
