' Resolves the Depth member for two unrelated subjects: a 3-D format, where it is a read/write
' double, and tick labels, where it is a read-only integer. Two actions are registered. Each
' CanHandle compares the previous result's type id with a different subject type, so at most one
' of them accepts a given step. The comma-separated SubjectTypeIds and ResultTypeIds cover both
' actions, so the resolver advertises the union of their subjects and results.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Public Class DepthResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_threedformat_depth As New action_threedformat_depth(0)
        _actions.Add(action_threedformat_depth)
        Dim action_ticklabels_depth As New action_ticklabels_depth(0)
        _actions.Add(action_ticklabels_depth)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Depth"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Both lists follow the order in which the actions are added: the 3-D format entry
            ' comes first, paired with double, and tick labels second, paired with integer.
            Return ExcelThreeDFormatType.Id + "," + _
                ExcelTickLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id + "," + _
                IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.depth"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "depth"
        End Get
    End Property

    Public Class action_threedformat_depth
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Setting assigns the accessor's double and leaves the 3-D format as the step's
            ' result; reading wraps the current depth as a double.
            If (accessor.isSettingValue) Then
                Dim av = accessor.prev.result.Obj
                ' The property receives the double itself rather than text.
                Dim ax = accessor.value.DoubleVal
                av.Depth = ax
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim av = accessor.prev.result.Obj
                Dim ax = av.Depth
                accessor.result = DoubleType.Result(ax)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    Public Class action_ticklabels_depth
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Tick labels are declared with an integer result, unlike the double that the 3-D
            ' format action declares for the same member name.
            MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim av = accessor.prev.result.Obj
            ' Tick labels support reading only: Execute never checks isSettingValue and always
            ' returns the current depth wrapped as an integer, so a value supplied by the script
            ' is not applied.
            Dim ax = av.Depth
            accessor.result = IntegerType.Result(ax)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
