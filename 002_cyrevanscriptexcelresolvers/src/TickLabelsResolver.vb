' Exposes an Excel axis's TickLabels object to scripts as a read-only step whose value has the
' tick-labels type. The resolver is exported through MEF as an IElementResolver and registers one
' nested action. That action applies only when the preceding result is an axis, and its Execute
' fetches the object and wraps it as the new result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TickLabelsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This is the only action added to the inherited _actions list for this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_axis_ticklabels As New action_axis_ticklabels(ResolverActionAttributes.None)
        _actions.Add(action_axis_ticklabels)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TickLabels"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAxisType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is declared as the tick-labels type, matching what Execute wraps with
            ' ExcelTickLabelsType.Result.
            Return ExcelTickLabelsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.ticklabels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "ticklabels"
        End Get
    End Property

    Public Class action_axis_ticklabels
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelTickLabelsType.Id)
        End Sub

        Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the axis type id and returns False for
            ' every other id.
            If accessor.prev.result.TypeId = ExcelAxisType.Id Then
                Return True
            End If

            Return False
        End Function

        Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no isSettingValue branch: the same read runs whether or not the script is
            ' assigning, so an assignment here still just yields the tick-labels object.
            Dim axis = accessor.prev.result.Obj
            Dim ticklabels = axis.TickLabels

            accessor.result = ExcelTickLabelsType.Result(ticklabels)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
