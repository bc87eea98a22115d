' Lets scripts read and assign the CurrentPage of an Excel pivot field. The exported resolver
' registers one nested action when its metadata is initialized. The engine first asks that action,
' through CanHandle, whether the preceding element produced a pivot field, and then calls Execute.
' Execute reads or writes the property on the wrapped object by late binding and records the
' outcome on the accessor. A read yields a generic object result, while a write keeps the pivot
' field as the result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under IElementResolver, so the composition
''' container can discover it without any explicit registration.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class CurrentPageResolver
  Inherits AbstractExcelResolver

#Region "metadata"
   Protected Overrides Sub InitializeMetadata()
      _actions.Add(New action_pivotfield_currentpage(Nothing))
   End Sub
   Public Overrides ReadOnly Property Name As String
      Get
         Return "CurrentPage"
      End Get
   End Property
   Public Overrides ReadOnly Property SubjectTypeIds As String
      Get
         Return ExcelPivotFieldType.Id
      End Get
   End Property
   Public Overrides ReadOnly Property ResultTypeIds As String
      Get
         Return ObjectType.Id
      End Get
   End Property
   ''' <summary>
   ''' TypeId returns this shared key, so the same key is reachable without an instance and from any
   ''' instance.
   ''' </summary>
   Public Shared ReadOnly Property Id As String
      Get
         Return "excel.currentpage"
      End Get
   End Property
   Public Overrides ReadOnly Property TypeId As String
      Get
         Return Id
      End Get
   End Property
   Public Overrides ReadOnly Property ImageKeys As String
      Get
         Return "currentpage"
      End Get
   End Property
#End Region

#Region "action_pivotfield_currentpage"
   Public Class action_pivotfield_currentpage
      Inherits ElementResolverAction

      Public Sub New(ByVal attributes As ResolverActionAttributes)
         MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
      End Sub

      ''' <summary>
      ''' Matches only when the previous element's result carries the pivot field type id, so
      ''' accessor.prev and its result must already be set.
      ''' </summary>
      Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
         If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then
            Return True
         End If
         Return False
      End Function

      Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
         ' For an assignment, the incoming value is taken in its AnyVal form and passed through
         ' ScriptUtils.UndoubleQuotes before it is stored.
         If (accessor.isSettingValue) Then 'setting value
            Dim val As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
            Dim prev As Object = accessor.prev.result.Obj
            ' The assignment is late-bound on Object, so if the member is missing or the value is
            ' rejected, a runtime exception comes from the wrapped object.
            prev.CurrentPage = val
            ' Handing back the previous result leaves the pivot field as the subject after an
            ' assignment.
            accessor.result = accessor.prev.result
            accessor.resolved = True
         Else
            Dim prev As Object = accessor.prev.result.Obj
            Dim o As Object = prev.CurrentPage
            accessor.result = ObjectType.Result(o)
            accessor.resolved = True
         End If
         Return accessor.result
      End Function
   End Class
#End Region
End Class
