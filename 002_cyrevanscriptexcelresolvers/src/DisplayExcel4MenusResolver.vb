' Lets a script read or set the DisplayExcel4Menus member of an application object. The resolver
' is exported for MEF and declares an application subject and a boolean result. It registers one
' nested action that handles both directions. That action's CanHandle accepts a previous result
' only when it is typed as the application. Its Execute assigns the supplied boolean or wraps the
' current value, then marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports UIAOffice

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayExcel4MenusResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action is created with an attributes value of 0 and added to the inherited _actions
        ' list.
        Dim action = New action_application_displayexcel4menus(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayExcel4Menus"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This must match the application id passed to the action's constructor and checked in
            ' CanHandle.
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
            Return "excel.displayexcel4menus"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayexcel4menus"
        End Get
    End Property

    Public Class action_application_displayexcel4menus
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
            If accessor.isSettingValue Then
                ' Set mode converts BooleanVal with ScriptUtils.UndoubleQuotes into a String and
                ' assigns it to the application's member.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .DisplayExcel4Menus = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim value = .DisplayExcel4Menus
                    ' Read mode wraps the application's current member value with
                    ' BooleanType.Result, which matches ResultTypeIds.
                    accessor.result = BooleanType.Result(value)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class
End Class
