' Reads the PropertyParentField of an Excel pivot field for scripts and returns another pivot
' field, so a script can keep navigating. One action is registered, and it accepts only a previous
' result with the pivot field type id. It has no assignment branch, so Execute always reads the
' property, wraps it with ExcelPivotFieldType.Result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PropertyParentFieldResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_pivotfield_propertyparentfield(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action0, IElementResolverAction))
  End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "PropertyParentField"
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return ExcelPivotFieldType.Id
    End Get
      End Property

      ''' <summary>
      ''' Subject and result share the pivot field type id, which lets this resolver be applied
      ''' again to its own output.
      ''' </summary>
      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              Return ExcelPivotFieldType.Id
          End Get
      End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.propertyparentfield"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "propertyparentfield"
          End Get
      End Property

      Public Class action_pivotfield_propertyparentfield
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelPivotFieldType.Id)
          End Sub


          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              ' Because input and output types match, this check also passes for a result produced
              ' by this same action.
              If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                  Return True
              End If

              Return False
          End Function

          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              Dim obj1 = accessor.prev.result.Obj
              Dim obj2 = obj1.PropertyParentField
              ' The wrapped result replaces the previous one on the accessor, so the next element
              ' in the chain sees the parent field rather than the original field.
              accessor.result = ExcelPivotFieldType.Result(obj2)
              accessor.resolved = True
              Return accessor.result
          End Function
      End Class
  End Class
