' Gives scripts read and write access to a window's TabRatio as a double. MEF exports the
' resolver, and InitializeMetadata registers its single action. CanHandle accepts only a previous
' result whose type id is the window id, and Execute reads or assigns depending on
' accessor.isSettingValue. A read produces a DoubleType result, while a write leaves the window
' itself as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Excel TabRatio resolver, subject type: ExcelWindowType, result type: DoubleType
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TabRatioResolver
    Inherits AbstractExcelResolver

    Sub New()
    End Sub

    ''' <summary>
    ''' No parameters are declared; on assignment the new value arrives through accessor.value
    ''' rather than through a parameter slot.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' TabRatio : parameter:
        _actions.Add(New action_window_tabratio(0) _
        )
    End Sub

    ''' <summary>
    ''' element name
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TabRatio"
        End Get
    End Property

    ''' <summary>
    ''' TabRatio property: subject type is ExcelWindowType
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    ''' <summary>
    ''' TabRatio property: result type is DoubleType
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get 'doubletype
            Return DoubleType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.tabratio"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "tabratio"
        End Get
    End Property

    ' TabRatio action: window.tabratio
    Public Class action_window_tabratio
        Inherits ElementResolverAction
        ''' <summary>
        ''' The subject id given to the base constructor matches SubjectTypeIds, and the result id
        ''' matches ResultTypeIds.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWindowType.Id) Then
                Return True
            End If
            Return False
        End Function ' CanHandle
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The COM property receives the double itself, so the current culture plays no
                ' part.
                Dim value = accessor.value.DoubleVal
                Dim prev_result_obj = accessor.prev.result.Obj
                prev_result_obj.TabRatio = value
                ' The window's own result is reused as this element's result, so after an
                ' assignment the accessor still points at the window and not at the double that
                ' was written.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim prev_result_obj = accessor.prev.result.Obj
                ' Read path: the raw TabRatio value is handed to DoubleType.Result with no
                ' conversion in this method.
                Dim result_obj = prev_result_obj.TabRatio
                accessor.result = DoubleType.Result(result_obj)
                accessor.resolved = True
            End If
            ' Both branches set accessor.result and resolved before this single return.
            Return accessor.result
        End Function ' Execute
    End Class

End Class
