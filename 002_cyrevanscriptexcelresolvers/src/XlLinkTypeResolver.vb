' Resolves, on an Excel subject, a parameterless element yielding a Result that carries only the
' ExcelXlLinkTypeType id. The xlLinkType constant resolvers use that type as their subject, so a
' script resolves this element first and then reaches the integer members beneath it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Exported to MEF as an IElementResolver so that composition can find it alongside the other
''' resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLinkTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single Normal action; the integer members under this type register their actions as
        ' Hidden instead.
        _actions.Add(New action_noparam(ResolverActionAttributes.Normal))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlLinkType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This result type id must stay equal to the TypeId set in Execute and to the last
            ' argument of the action constructor.
            Return ExcelXlLinkTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The xllinkexcellinks and xllinktypeolelinks constants build their ids by appending
            ' to this prefix.
            Return "excel.xllinktype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlLinkTypeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xllinktype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject (Excel) and result (link type) ids repeat the enclosing resolver's
            ' SubjectTypeIds and ResultTypeIds, so changing either side means changing both.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLinkTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Succeeds only for access without parameters; any argument list is refused.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The Result is empty apart from its TypeId; scope, context and resolver are not
            ' consulted.
            Dim result As New Result()
            result.TypeId = ExcelXlLinkTypeType.Id
            ' Assigning the result before setting resolved leaves the accessor complete by the
            ' time it is flagged.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
