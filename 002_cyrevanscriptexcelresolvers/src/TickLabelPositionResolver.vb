' Exposes TickLabelPosition on an Excel axis value as an element typed with the Excel
' XlTickLabelPosition type id. The single action registered in InitializeMetadata accepts only
' when the previous result has the axis type id. Execute either assigns the script value to the
' axis and keeps the axis as the result, or reads the position and wraps it with
' ExcelXlTickLabelPositionType.Result. Both branches set resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class TickLabelPositionResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_axis_ticklabelposition As New action_axis_ticklabelposition(0)
    _actions.Add(action_axis_ticklabelposition)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "TickLabelPosition"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelAxisType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlTickLabelPositionType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.ticklabelposition"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return TickLabelPositionResolver.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "ticklabelposition"
    End Get
  End Property

  Public Class action_axis_ticklabelposition
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelXlTickLabelPositionType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelAxisType.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      If (accessor.isSettingValue) Then

        ' Whatever AnyVal holds is converted to a String with CStr and passed through
        ' UndoubleQuotes, so the axis receives text rather than an enumeration value from this
        ' method.
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim axis = accessor.prev.result.Obj
        axis.TickLabelPosition = value
        ' After an assignment the result stays the axis, which lets further members be resolved on
        ' the same axis.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else

        Dim axis = accessor.prev.result.Obj
        Dim tickLabelPosition = axis.TickLabelPosition
        ' The position is passed to ExcelXlTickLabelPositionType.Result uncast, leaving its
        ' representation to that type.
        accessor.result = ExcelXlTickLabelPositionType.Result(tickLabelPosition)
        accessor.resolved = True

      End If

      Return accessor.result

    End Function
  End Class

End Class
