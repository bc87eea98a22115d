' Gives scripts read and write access to the DisplayDocumentInformationPanel member of an
' application object. The class is exported as an IElementResolver, publishes its name, id, image
' key and type ids, and adds one nested action at metadata time. The action accepts a previous
' result only when its TypeId is the application type. It then either assigns the incoming boolean
' or returns the current member value as a boolean result.
Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute makes this resolver discoverable under the IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class DisplayDocumentInformationPanelResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_application_displaydocumentinformationpanel(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayDocumentInformationPanel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This must agree with the result id handed to the action's base constructor,
            ' BooleanType.Id.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displaydocumentinformationpanel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displaydocumentinformationpanel"
        End Get
    End Property

    Public Class action_application_displaydocumentinformationpanel
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' isSettingValue selects between assigning and reading, and both branches set resolved
            ' to True before returning.
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .DisplayDocumentInformationPanel = value
                End With
                ' After a set, the result is the application result itself, so chaining continues
                ' on the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim value = .DisplayDocumentInformationPanel
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
