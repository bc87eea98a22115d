' Exposes a chart series' LeaderLines property to the script engine as an element whose value is a
' leader-lines object. The class is exported through MEF as an IElementResolver and registers one
' action in InitializeMetadata. The engine first asks that action's CanHandle whether the previous
' element in the access chain is a series. It then calls Execute, which reads the property
' late-bound from the wrapped series and leaves the wrapped value on the accessor for the next
' element.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class LeaderLinesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registering the action in _actions is what lets a member access on a series reach
        ' Execute below.
        Dim action As New action_series_leaderlines(0)
        _actions.Add(action)
    End Sub

    Public Class action_series_leaderlines
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelLeaderLinesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the type id of the previous result is compared, so any element typed as a
            ' series qualifies whatever object it wraps.
            If accessor.prev.result.TypeId = ExcelSeriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj
            ' This is a late-bound call on Object, so a wrapped object without LeaderLines fails
            ' at run time, not at compile time.
            Dim prop As Object = obj.LeaderLines
            accessor.result = ExcelLeaderLinesType.Result(prop)
            ' The accessor carries both the outcome flag and the wrapped value, and Execute also
            ' returns that same value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "LeaderLines"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSeriesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelLeaderLinesType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.leaderlines"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "leaderlines"
        End Get
    End Property
End Class
