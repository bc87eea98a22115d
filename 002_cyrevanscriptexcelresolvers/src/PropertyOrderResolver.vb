Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' MEF exports this class as an IElementResolver so that composition can discover it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PropertyOrderResolver
  Inherits AbstractExcelResolver

  ''' <summary>
  ''' Registers one action, which handles both reading and writing a pivot field's property order.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_pivotfield_propertyorder(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action0, IElementResolverAction))
  End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "PropertyOrder"
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelPivotFieldType.Id
    End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              ' This describes only a read, because after a write Execute hands back the pivot
              ' field result instead of an integer.
              Return IntegerType.Id
          End Get
      End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.propertyorder"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "propertyorder"
          End Get
      End Property

      Public Class action_pivotfield_propertyorder
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              ' The subject and result ids match SubjectTypeIds and ResultTypeIds, and
              ' "pivotfield" is the label passed to the base action.
              MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, IntegerType.Id)
          End Sub


          ''' <summary>
          ''' Only the previous result's type id is checked, so the same input is accepted for reads
          ''' and for writes.
          ''' </summary>
          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                  Return True
              End If

              Return False
          End Function

          ''' <summary>
          ''' accessor.prev.result must already hold a pivot field, as CanHandle requires, because
          ''' both branches read its Obj.
          ''' </summary>
          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' isSettingValue chooses between assigning and reading the order.
              If accessor.isSettingValue
        ' The integer becomes text before assignment. For example, 3 becomes the string "3",
        ' which is passed through UndoubleQuotes and then assigned.
        Dim val = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
        Dim obj1 = accessor.prev.result.Obj
        ' The value assigned is the string produced above, not the original integer in
        ' accessor.value.
        obj1.PropertyOrder = val
        ' After a set, the chain continues on the pivot field rather than on the number.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
        ' The read branch uses only the previous result and never looks at accessor.value.
        Dim obj1 = accessor.prev.result.Obj
        Dim obj2 = obj1.PropertyOrder
        ' A read is wrapped as an integer result, matching ResultTypeIds.
        accessor.result = IntegerType.Result(obj2)
        ' Both branches set resolved to True, so every path through Execute reports the step as
        ' handled.
        accessor.resolved = True
      End If

              ' A set returns the pivot field result, while a read returns the integer result; for
              ' example, reading an order of 2 gives an integer result holding 2.
              Return accessor.result
          End Function
      End Class
  End Class
