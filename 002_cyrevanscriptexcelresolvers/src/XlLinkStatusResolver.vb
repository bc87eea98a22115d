' Resolves, on an Excel subject, a parameterless element whose value is an empty Result tagged
' with the ExcelXlLinkStatusType id. The xlLinkStatus constant resolvers in this project take that
' type as their subject, so a script reaches them by first resolving this element and then one of
' its members.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF export under the IElementResolver contract lets any composition container importing that
''' contract discover this class without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLinkStatusResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The only action is registered as Normal, while the constant resolvers whose subject is
        ' this type register theirs as Hidden.
        _actions.Add(New action_noparam(ResolverActionAttributes.Normal))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlLinkStatus"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This id matches the TypeId that Execute stamps on its Result and the result id
            ' passed to the action constructor.
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The constants under this type extend this dotted id, for example
            ' excel.xllinkstatus.xllinkstatusold.
            Return "excel.xllinkstatus"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlLinkStatusResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xllinkstatus"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLinkStatusType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument at all makes this action decline, because it accepts only the bare
            ' form.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is set on the new Result, so it carries no data beyond the type it
            ' names.
            Dim result As New Result()
            result.TypeId = ExcelXlLinkStatusType.Id
            ' The result is stored on the accessor and marked resolved before returning, so the
            ' accessor and the return value hold the same object.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
