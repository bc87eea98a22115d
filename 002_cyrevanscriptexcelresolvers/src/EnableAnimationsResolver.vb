' Reads or sets the EnableAnimations flag on the Excel application object from a script, typed as
' a Boolean. The resolver class supplies the identity and type ids. The nested action does the
' dispatch. CanHandle admits the step only when the preceding result is the application. Execute
' then branches on whether the accessor is assigning, and in both branches marks the accessor
' resolved.
Imports cyrevan.automation.uia
Imports cyrevan.handler
Imports cyrevan.script.common
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition
Imports UIAOffice

''' <summary>
''' MEF export so this resolver is picked up with the other IElementResolver implementations.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableAnimationsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The resolver exposes exactly one action, created here with default attributes.
        Dim action_application_enableanimations As New action_application_enableanimations(ResolverActionAttributes.default)
        _actions.Add(action_application_enableanimations)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableAnimations"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the Excel application, so this element hangs directly off an
            ' application result.
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enableanimations"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return EnableAnimationsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enableanimations"
        End Get
    End Property

    Public Class action_application_enableanimations
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keyword "application", application subject, Boolean result: the same pairing the
            ' resolver declares.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            ' Nothing is False as a Boolean, so only a prior application result lets this action
            ' run.
            Return Nothing
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            If (accessor.isSettingValue) Then

                ' The Boolean value is turned into a String through UndoubleQuotes; the late-bound
                ' setter below receives that String.
                Dim eEnableAnimations As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
    
                Dim xo As Object = accessor.prev.result.Obj
                xo.EnableAnimations = eEnableAnimations
                ' Setting leaves the application object as the current result, so further steps
                ' can keep working on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim xo As Object = accessor.prev.result.Obj
                Dim eEnableAnimations As Object = xo.EnableAnimations

                ' The value read from Excel is wrapped as a Boolean result.
                accessor.result = BooleanType.Result(eEnableAnimations)
                ' Marking resolved in both branches signals that this action produced the step's
                ' result.
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
