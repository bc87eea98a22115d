' Exposes the ShowWindowsInTaskbar setting of an Excel application object to scripts through one
' nested action. InitializeMetadata registers that action. When a script step follows a value
' whose type id is the Excel application type, the action's CanHandle accepts it. Execute then
' either writes the setting or reads it back as a Boolean result, depending on the accessor's
' isSettingValue flag.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an IElementResolver
''' without explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ShowWindowsInTaskbarResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()


        ' The action is built with zero as its attributes and stored in the inherited _actions
        ' list, which is how the resolver offers it.
        Dim action_application_showwindowsintaskbar = New action_application_showwindowsintaskbar(0)

        _actions.Add(action_application_showwindowsintaskbar)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowWindowsInTaskbar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showwindowsintaskbar"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showwindowsintaskbar"
        End Get
    End Property


    Public Class action_application_showwindowsintaskbar
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then


                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim this = accessor.prev.result.Obj

                this.ShowWindowsInTaskbar = value

                ' The subject, not the new value, becomes the step's result, so a following step
                ' in the same chain still works on the application object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else


                Dim this = accessor.prev.result.Obj

                Dim result_raw = this.ShowWindowsInTaskbar
                ' Reads wrap the raw property value as a Boolean-typed result so later steps can
                ' match on its type id.
                accessor.result = BooleanType.Result(result_raw)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function


    End Class ' action_application_showwindowsintaskbar

End Class ' ShowWindowsInTaskbarResovler
