' Exposes the Excel application's EnableLivePreview setting to scripts as a boolean element that
' can be read or assigned. Apart from the property it targets, the structure is the usual one. The
' resolver reports fixed metadata and registers one nested action in InitializeMetadata. The
' action checks that the prior result is the application, then branches on whether a value is
' being set.
Imports Microsoft.Office.Interop
Imports UIAOffice
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute registers this type under the IElementResolver contract for discovery
''' by composition.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class EnableLivePreviewResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the only action, created with Nothing for its attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_application_enablelivepreview(Nothing)
        _actions.Add(action1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "EnableLivePreview"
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
    ''' Shared element id, which the TypeId override returns as well.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.enablelivepreview"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "enablelivepreview"
        End Get
    End Property

    Public Class action_application_enablelivepreview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Declares the subject key "application", with the application type as input and the
            ' boolean type as output.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action accepts the step only when the previous result is typed as the
            ' application; every other type returns False.
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' In the set branch, the boolean value passes through ScriptUtils.UndoubleQuotes
                ' before it is assigned to EnableLivePreview.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .EnableLivePreview = v
                End With
                ' The application stays the result after a write, so a chain can keep working on
                ' it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim v = .EnableLivePreview
                    ' In the get branch, the value read is wrapped by BooleanType.Result.
                    accessor.result = BooleanType.Result(v)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function

    End Class
End Class
