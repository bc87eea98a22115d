' Gives scripts read and write access to the Excel application's EnableLargeOperationAlert setting
' as a boolean element. The resolver declares its name, ids and image key, and registers one
' nested action when InitializeMetadata runs. The action only engages when the previous step
' yielded the application object. It then either writes the setting from the script value or reads
' it back as a boolean result.
Imports Microsoft.Office.Interop
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export under IElementResolver makes this resolver available to whatever composes the
''' resolver set.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnableLargeOperationAlertResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the application action to _actions; its attributes argument is Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_application_enablelargeoperationalert(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableLargeOperationAlert"
        End Get
    End Property

    ''' <summary>
    ''' The application type is the only subject accepted, which matches the check in CanHandle.
    ''' </summary>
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enablelargeoperationalert"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enablelargeoperationalert"
        End Get
    End Property

    Public Class action_application_enablelargeoperationalert
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Sets up the action with the subject key "application", taking the application type
            ' id and producing the boolean type id.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any preceding result other than the application type id makes this action report
            ' that it cannot handle the step.
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The value to assign is taken from accessor.value.BooleanVal and passed through
                ' ScriptUtils.UndoubleQuotes first.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnableLargeOperationAlert = v
                End With
                ' After assigning, the application object itself is the step's result, so further
                ' steps can continue on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnableLargeOperationAlert
                    ' The current setting is wrapped by BooleanType.Result, giving a boolean-typed
                    ' result for the next step.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class
End Class
