' Resolves the xlLinkStatusOld member of an ExcelXlLinkStatusType value to a fixed IntegerType
' result holding 3. It takes no arguments and ignores scope and context, so every call gives the
' same integer. Its subject type is the result type of XlLinkStatusResolver, which is what places
' it beneath that element.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlLinkStatusOldResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This action is Hidden, unlike the Normal action of its parent XlLinkStatus resolver.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlLinkStatusOld"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is a plain integer rather than another Excel type id.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject equals XlLinkStatusResolver's ResultTypeIds, and that equality is what
            ' ties this member to the parent.
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xllinkstatus.xllinkstatusold"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Visual Basic names are case-insensitive, so XlLinkStatusOldResolver refers to this
            ' same class and its Id.
            Return XlLinkStatusOldResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' "constant" is the image key shared by every integer-valued resolver in these files.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameters make this action refuse the access.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, resolving this member with no arguments always yields an integer result
            ' of 3.
            Dim result = IntegerType.Result(3)

            ' The result is stored first and then flagged resolved; the same object is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
