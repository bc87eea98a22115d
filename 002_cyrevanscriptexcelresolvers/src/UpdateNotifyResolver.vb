Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Handle the Excel Object UpdateNotify
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class UpdateNotifyResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action only, for RTD update event objects.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_irtdupdateevent_updatenotify(0)
        _actions.Add(action)
    End Sub

    ''' <summary>
    ''' Get the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "UpdateNotify"
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of subject type ids that are accepted by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelIRTDUpdateEventType.Id
        End Get
    End Property

    ''' <summary>
    ''' Get the comma separated list of result type ids that are returned by this resolver
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.updatenotify"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "updatenotify"
        End Get
    End Property

    Public Class action_irtdupdateevent_updatenotify
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("irtdupdateevent", attributes, ExcelIRTDUpdateEventType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Matching is by exact type id, so only an RTD update event result reaches Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Can handle this action (accessor) if the type of the previous element's result is compatible with this action
            Return If(accessor.prev.result.TypeId = ExcelIRTDUpdateEventType.Id, True, False)
        End Function

        ''' <summary>
        ''' Neither parameters nor isSettingValue are checked: every use calls UpdateNotify
        ''' once, and any script arguments are not passed on.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            obj.UpdateNotify()

            ' The result is empty rather than the subject, so later steps receive an empty
            ' result instead of the event object.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
