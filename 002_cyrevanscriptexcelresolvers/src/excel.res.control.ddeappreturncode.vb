' Exposes the DDEAppReturnCode property of an Excel application object to the script engine as a
' resolver that MEF discovers through its IElementResolver export. InitializeMetadata registers
' one action, and that action's CanHandle and Execute form the runtime path. The value produced by
' the preceding element is first tested for the Excel application type. It is then read and
' wrapped as an integer result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DDEAppReturnCodeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action takes no parameters, so the property is read from the preceding element's
        ' object alone.
        Dim action_application_ddeappreturncode As New action_application_ddeappreturncode(ResolverActionAttributes.None)
        _actions.Add(action_application_ddeappreturncode)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DDEAppReturnCode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ddeappreturncode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ddeappreturncode"
        End Get
    End Property

    Public Class action_application_ddeappreturncode
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding result is compared, and a result of any other type
            ' makes this action decline.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim r = accessor.prev.result.Obj
            Dim o = r.DDEAppReturnCode
            ' The raw property value is wrapped by IntegerType.Result and stored on the accessor,
            ' the same slot this action read from the preceding element through
            ' accessor.prev.result.
            accessor.result = IntegerType.Result(o)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
