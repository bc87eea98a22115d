' Reads a smart tag action's PresentInPane property as a Boolean result for script. The exported
' resolver registers one parameterless action, whose CanHandle accepts the accessor only when the
' preceding result is typed as a smart tag action. Execute reads PresentInPane from the wrapped
' object and returns it through BooleanType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' SmartTagAction.PresentInPane Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PresentInPaneResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_smarttagaction_presentinpane(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PresentInPane"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSmartTagActionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.presentinpane"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id so that lookups by type and lookups by instance see the same
            ' key.
            Return PresentInPaneResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "presentinpane"
        End Get
    End Property

    ''' <summary>
    ''' SmartTagAction.PresentInPane Action.
    ''' </summary>
    Class action_smarttagaction_presentinpane
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here repeat SubjectTypeIds and ResultTypeIds, so keep
            ' both in step when changing either.
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSmartTagActionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' There is no isSettingValue branch, so an accessor carrying a value still takes this
            ' read path. The Boolean result replaces the smart tag action as the current element.
            Dim obj = accessor.prev.result.Obj
            Dim value As Object = obj.PresentInPane
            accessor.result = BooleanType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
