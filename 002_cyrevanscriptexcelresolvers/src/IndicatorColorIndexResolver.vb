' Lets scripts read and set the IndicatorColorIndex of an error-checking options object through a
' MEF-exported resolver. The resolver class declares the name, subject and result type ids and the
' image key used for matching. The nested action does the work in two steps: CanHandle checks that
' the previous element yielded error-checking options, and Execute then gets or assigns the
' property on that element's object.
Imports System.ComponentModel.Composition
Imports UIAExcel
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class IndicatorColorIndexResolver
    Inherits AbstractExcelResolver

#Region "Initialization"

    ''' <summary>
    ''' The only action, created with attributes value 0, is added to _actions so the resolver can
    ''' route requests to it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_eco As New action_errorcheckingoptions_indicatorcolorindex(0)
        _actions.Add(a_eco)
    End Sub  'InitializeMetadata


#End Region 'Initialization

#Region "Properties"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IndicatorColorIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelErrorCheckingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlColorIndexType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.indicatorcolorindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return IndicatorColorIndexResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "indicatorcolorindex"
        End Get
    End Property

#End Region 'Properties

#Region "ElementResolverAction"

    Public Class action_errorcheckingoptions_indicatorcolorindex
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Keys the action as "errorcheckingoptions", mapping an error-checking options subject
            ' to a color-index result.
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, ExcelXlColorIndexType.Id)
        End Sub  'New


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then
                Return True
            End If
            Return False
        End Function  'CanHandle


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is taken rather than a typed value, so any script value is converted to
                ' text with CStr before the late-bound assignment.
                Dim val As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim subject As Object = accessor.prev.result.Obj
                subject.IndicatorColorIndex = val
                ' A set returns the options object itself, not the new index, so further members
                ' can be resolved on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj
                Dim xlColorIndex As Object = subject.IndicatorColorIndex
                ' The raw late-bound value is handed unchanged to ExcelXlColorIndexType.Result,
                ' which wraps it as the color-index result.
                accessor.result = ExcelXlColorIndexType.Result(xlColorIndex)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function  'Execute

    End Class 'action_errorcheckingoptions_indicatorcolorindex

#End Region 'ElementResolverAction

End Class   'IndicatorColorIndexResolver
