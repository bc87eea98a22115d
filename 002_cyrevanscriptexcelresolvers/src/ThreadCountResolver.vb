' Exposes ThreadCount on an Excel multithreaded-calculation value as an integer element that can
' be read or assigned. The single action registered in InitializeMetadata matches only when the
' previous result has the multithreaded-calculation type id. Execute branches on isSettingValue: a
' write pushes the script value into the object and keeps the subject as the result. A read wraps
' the current count as an integer result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class ThreadCountResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action_multithreadedcalculation_threadcount As New action_multithreadedcalculation_threadcount(0)
    _actions.Add(action_multithreadedcalculation_threadcount)

  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ThreadCount"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelMultiThreadedCalculationType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.threadcount"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return ThreadCountResolver.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "threadcount"
    End Get
  End Property

  Public Class action_multithreadedcalculation_threadcount
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("multithreadedcalculation", attributes, ExcelMultiThreadedCalculationType.Id, IntegerType.Id)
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

      If (accessor.isSettingValue) Then

        ' The integer is first turned into text by CStr and then passed through UndoubleQuotes, so
        ' the value assigned is a String. For an IntegerVal of 4, the assigned value is "4". This
        ' method performs no conversion back to a number.
        Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
        Dim multithreadedcalculation = accessor.prev.result.Obj
        multithreadedcalculation.ThreadCount = value
        ' The result after a write is the multithreaded-calculation subject, not the new count, so
        ' chained access continues on that object.
        accessor.result = accessor.prev.result
        accessor.resolved = True

      Else

        Dim multithreadedcalculation = accessor.prev.result.Obj
        Dim threadCount = multithreadedcalculation.ThreadCount
        ' On a read, IntegerType.Result wraps the count exactly as the property returned it,
        ' without any conversion in this method.
        accessor.result = IntegerType.Result(threadCount)
        accessor.resolved = True

      End If

      Return accessor.result

    End Function
  End Class

End Class
