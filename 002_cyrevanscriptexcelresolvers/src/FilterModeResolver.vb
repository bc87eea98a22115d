' Provides a read-only Boolean FilterMode member for two subjects, auto filters and worksheets.
' Two nested actions share an identical body and differ only in the subject type each accepts;
' InitializeMetadata registers both. Each action reads FilterMode from the object held by the
' preceding result and replaces that result with a BooleanType wrapper. SubjectTypeIds lists the
' same two ids, in the same order.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FilterModeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' This is the auto-filter variant, registered under the key "autofilter".
    ''' </summary>
    Public Class action_autofilter_filtermode : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autofilter", attributes, ExcelAutoFilterType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a preceding auto-filter result is accepted, so a worksheet subject is left to
            ' action_worksheet_filtermode.
            If accessor.prev.result.TypeId = ExcelAutoFilterType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' There is no setter branch: the value is read even when the accessor reports an
        ''' assignment. The returned Boolean replaces the subject as the accessor's result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj

            Dim value = prevObj.FilterMode

            accessor.result = BooleanType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' This is the worksheet variant, identical to the auto-filter action apart from its key and
    ''' subject type id.
    ''' </summary>
    Public Class action_worksheet_filtermode : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a preceding worksheet result.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj

            Dim value = prevObj.FilterMode

            accessor.result = BooleanType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registering both actions lets one member name answer for either subject, because each
    ''' action's CanHandle admits a different type id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Methods
        _actions.Add(New action_autofilter_filtermode(ResolverActionAttributes.None))
        _actions.Add(New action_worksheet_filtermode(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FilterMode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The auto-filter id comes first, then the worksheet id, joined by a single comma,
            ' mirroring the order of registration.
            Return ExcelAutoFilterType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.filtermode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "filtermode"
        End Get
    End Property

End Class
