' Reads or sets the application's EnableCancelKey setting from a script, using a dedicated Excel
' enumeration type instead of a Boolean. The resolver's metadata and its nested action both
' declare that enum type as the result. CanHandle accepts only an application result from the
' previous step. On a set, Execute takes the untyped value, passes it to the COM object, and keeps
' the application as the result. On a read, it wraps the returned value with the enum type.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' MEF export under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableCancelKeyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers this element's single action.
        Dim action_application_enablecancelkey As New action_application_enablecancelkey(ResolverActionAttributes.default)
        _actions.Add(action_application_enablecancelkey)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableCancelKey"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is the XlEnableCancelKey enum type, not a Boolean, which sets this
            ' element apart from the other flag resolvers.
            Return ExcelXlEnableCancelKeyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enablecancelkey"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EnableCancelKeyResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enablecancelkey"
        End Get
    End Property

    Public Class action_application_enablecancelkey
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action declares the same enum result id as the resolver metadata.
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlEnableCancelKeyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            ' Nothing converts to False, so anything other than an application result is declined.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' AnyVal is used because the value is an enumeration member rather than a Boolean;
                ' it goes through UndoubleQuotes into a String first.
                Dim eEnableCancelKey As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                ' The late-bound call hands that String to Excel's EnableCancelKey at run time.
                xo.EnableCancelKey = eEnableCancelKey
                ' After setting, the application object stays as the current result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eEnableCancelKey As Object = xo.EnableCancelKey

                ' The read value is wrapped by the enum type so later steps see an
                ' XlEnableCancelKey result.
                accessor.result = ExcelXlEnableCancelKeyType.Result(eEnableCancelKey)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
