Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' As with the other resolvers, MEF exports this class as an IElementResolver for the composition
''' container to discover.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class PropertiesResolver
  Inherits AbstractExcelCollectionResolver

  ''' <summary>
  ''' A single action is registered, and it accepts smart tag subjects only.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    Dim action0 = New action_smarttag_properties(CType(0, ResolverActionAttributes))
    Me._actions.Add(CType(action0, IElementResolverAction))
  End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "Properties"
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' The subject id here, the id passed to the action's constructor and the id tested in
      ' CanHandle are the same ExcelSmartTagType.Id, and they must change together.
      Return ExcelSmartTagType.Id
    End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              ' The result is the wrapped collection itself rather than a string or a number, so a
              ' following step in the chain works on the collection.
              Return ExcelCustomPropertiesType.Id
          End Get
      End Property

  Public Shared ReadOnly Property Id() As String
    Get
      Return "excel.properties"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "properties"
          End Get
      End Property

      Public Class action_smarttag_properties
          Inherits ElementResolverAction

          Public Sub New(attributes As ResolverActionAttributes)
              MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, ExcelCustomPropertiesType.Id)
          End Sub


          ''' <summary>
          ''' The result is True only when the preceding result's type id is ExcelSmartTagType.Id,
          ''' and any other type id gives False.
          ''' </summary>
          Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
              If accessor.prev.result.TypeId = ExcelSmartTagType.Id Then
                  Return True
              End If

              Return False
          End Function

          ''' <summary>
          ''' Read only: the collection is always read, whatever isSettingValue holds.
          ''' </summary>
          Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
              ' The Properties member is read from the smart tag object that CanHandle accepted.
              Dim obj1 = accessor.prev.result.Obj
              Dim obj2 = obj1.Properties
              ' The collection object is wrapped as it is, and none of its items are read here.
              accessor.result = ExcelCustomPropertiesType.Result(obj2)
              ' The step is marked resolved before the result stored on the accessor is returned.
              accessor.resolved = True
              Return accessor.result
          End Function
      End Class
  End Class
