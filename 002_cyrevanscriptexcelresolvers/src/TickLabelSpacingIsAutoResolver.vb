' Exposes TickLabelSpacingIsAuto on an Excel axis value as a Boolean element that can be read or
' assigned. InitializeMetadata registers one action, which accepts only when the previous result
' carries the axis type id. Execute branches on isSettingValue to write the script value into the
' axis or to read the current flag. Each branch sets resolved and leaves a result on the accessor,
' which is also returned.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class TickLabelSpacingIsAutoResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_axis_ticklabelspacingisauto As New action_axis_ticklabelspacingisauto(0)
    _actions.Add(action_axis_ticklabelspacingisauto)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "TickLabelSpacingIsAuto"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelAxisType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.ticklabelspacingisauto"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return TickLabelSpacingIsAutoResolver.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "ticklabelspacingisauto"
    End Get
  End Property

  Public Class action_axis_ticklabelspacingisauto
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("axis", attributes, ExcelAxisType.Id, BooleanType.Id)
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

        ' CStr renders the Boolean as text, so True becomes "True" and False becomes "False". That
        ' text goes through UndoubleQuotes and is assigned to the axis as a String.
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
        Dim axis = accessor.prev.result.Obj
        axis.TickLabelSpacingIsAuto = value
        ' A write returns the axis subject rather than the flag, so a chain continues on the axis.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else

        Dim axis = accessor.prev.result.Obj
        Dim tickLabelSpacingIsAuto = axis.TickLabelSpacingIsAuto
        ' A read wraps the property value with BooleanType.Result without any conversion in this
        ' method.
        accessor.result = BooleanType.Result(tickLabelSpacingIsAuto)
        accessor.resolved = True

      End If

      Return accessor.result

    End Function
  End Class

End Class
