' Exposes ThrottleInterval on an Excel RTD value as an integer element that can be read or
' assigned. InitializeMetadata registers one action, which accepts only when the previous result
' carries the RTD type id. Execute writes the script value when isSettingValue is set and
' otherwise reads the current interval. Either path leaves the accessor resolved with a result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ThrottleIntervalResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_rtd_throttleinterval As New action_rtd_throttleinterval(0)
    _actions.Add(action_rtd_throttleinterval)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ThrottleInterval"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelRTDType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.throttleinterval"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return ThrottleIntervalResolver.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "throttleinterval"
    End Get
  End Property

  Public Class action_rtd_throttleinterval
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("rtd", attributes, ExcelRTDType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelRTDType.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      If (accessor.isSettingValue) Then

        ' The integer is turned into text with CStr and then passed through UndoubleQuotes, so
        ' ThrottleInterval is assigned a String. An IntegerVal of 2000 becomes "2000".
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
        Dim rtd = accessor.prev.result.Obj
        rtd.ThrottleInterval = value
        ' A write keeps the RTD subject as the result instead of the interval, so following steps
        ' continue on the RTD object.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else

        Dim rtd = accessor.prev.result.Obj
        Dim throttleInterval = rtd.ThrottleInterval
        ' A read wraps the interval with IntegerType.Result without converting it in this method.
        accessor.result = IntegerType.Result(throttleInterval)
        accessor.resolved = True

      End If

      Return accessor.result

    End Function
  End Class

End Class
