' Resolves the name XlRemoveDocInfoType, read with no arguments from an Excel subject, to a result
' that carries only the ExcelXlRemoveDocInfoTypeType id and no value. Every xlRDI resolver here
' names that same id as its subject type, so a script goes from the Excel object to this type
' marker and then to one of those integer constants.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF exports the class under the IElementResolver contract, so a container that imports that
''' contract finds it by composition.
''' </summary>
<Export(GetType(IElementResolver))>
  Public Class XlRemoveDocInfoTypeResolver
      Inherits AbstractExcelResolver

      Protected Overrides Sub InitializeMetadata()
          ' Unlike the constant resolvers, this single action is registered with no attributes
          ' instead of CacheResult.
          _actions.Add(New action_noparam(ResolverActionAttributes.none))
      End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "XlRemoveDocInfoType"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              Return ExcelXlRemoveDocInfoTypeType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds() As String
          Get
              Return ExcelType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id() As String
          Get
              Return "excel.xlremovedocinfotype"
          End Get
      End Property

      Public Overrides ReadOnly Property TypeId() As String
          Get
              Return Id
          End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "xlremovedocinfotype"
          End Get
      End Property

      Public Class action_noparam
          Inherits ElementResolverAction

          Public Sub New(ByVal attributes As ResolverActionAttributes)
              ' The third and fourth arguments repeat SubjectTypeIds and ResultTypeIds, so change
              ' them together.
              MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlRemoveDocInfoTypeType.Id)
          End Sub

          Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
              Return accessor.Has0Params
          End Function

          Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
              ' The result has no value of its own; its type id is the only thing the next name in
              ' the chain is matched against.
              accessor.result = New Result
              accessor.result.TypeId = ExcelXlRemoveDocInfoTypeType.Id
              accessor.resolved = True

              Return accessor.result
          End Function
      End Class
  End Class
