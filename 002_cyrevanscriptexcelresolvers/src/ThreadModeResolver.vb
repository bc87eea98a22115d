' Exposes ThreadMode on an Excel multithreaded-calculation value as an element typed with the
' Excel XlThreadMode type id. The single action registered in InitializeMetadata accepts only when
' the previous result has the multithreaded-calculation type id. Execute either assigns the
' script's value to ThreadMode and keeps the subject as the result, or reads ThreadMode and wraps
' it with ExcelXlThreadModeType.Result. Both paths set resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ThreadModeResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_multithreadedcalculation_threadmode As New action_multithreadedcalculation_threadmode(0)
    _actions.Add(action_multithreadedcalculation_threadmode)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ThreadMode"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelMultiThreadedCalculationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlThreadModeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.threadmode"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return ThreadModeResolver.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "threadmode"
    End Get
  End Property

  Public Class action_multithreadedcalculation_threadmode
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("multithreadedcalculation", attributes, ExcelMultiThreadedCalculationType.Id, ExcelXlThreadModeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver,
                                        scope As Scope,
                                        context As ElementContext,
                                        accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelMultiThreadedCalculationType.Id) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver,
                                      scope As Scope,
                                      context As ElementContext,
                                      accessor As ElementAccessor) As Object

      ' The accessor's isSettingValue flag alone decides between assignment and read. Nothing else
      ' about the accessor is checked before the branch.
      If (accessor.isSettingValue) Then

        ' AnyVal is converted with CStr and then passed through UndoubleQuotes, so ThreadMode is
        ' assigned a String whatever kind of value the script supplied. Turning it into an
        ' enumeration value is left to the assignment target.
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
        Dim multithreadedcalculation = accessor.prev.result.Obj
        multithreadedcalculation.ThreadMode = value
        ' A write returns the subject itself, so an assignment expression evaluates to the
        ' multithreaded-calculation object rather than to the mode.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else

        Dim multithreadedcalculation = accessor.prev.result.Obj
        Dim threadMode = multithreadedcalculation.ThreadMode
        ' The raw property value is handed to ExcelXlThreadModeType.Result without a cast, so that
        ' type's Result decides how the value is represented.
        accessor.result = ExcelXlThreadModeType.Result(threadMode)
        accessor.resolved = True

      End If

      Return accessor.result

    End Function
  End Class

End Class
