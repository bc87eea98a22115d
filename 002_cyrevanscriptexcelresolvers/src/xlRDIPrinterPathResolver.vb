' Resolves xlRDIPrinterPath, read with no arguments from an ExcelXlRemoveDocInfoTypeType subject,
' to the integer 20, the largest value among these xlRDI constants. The nested action supplies the
' value, and the properties place the name under the XlRemoveDocInfoType result in the chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF exports this class under IElementResolver so that composition can discover it.
''' </summary>
<Export(GetType(IElementResolver))>
  Public Class xlRDIPrinterPathResolver
      Inherits AbstractExcelResolver

      Protected Overrides Sub InitializeMetadata()
          ' CacheResult is set because Execute returns 20 whatever the call supplies.
          _actions.Add(New action_noparam(ResolverActionAttributes.CacheResult))
      End Sub

      Public Overrides ReadOnly Property Name() As String
          Get
              Return "xlRDIPrinterPath"
          End Get
      End Property

      Public Overrides ReadOnly Property ResultTypeIds() As String
          Get
              Return IntegerType.Id
          End Get
      End Property

      Public Overrides ReadOnly Property SubjectTypeIds() As String
          Get
              Return ExcelXlRemoveDocInfoTypeType.Id
          End Get
      End Property

      Public Shared ReadOnly Property Id() As String
          Get
              ' The id is excel.xlremovedocinfotype, the subject path, followed by the lower-cased
              ' Name.
              Return "excel.xlremovedocinfotype.xlrdiprinterpath"
          End Get
      End Property

      Public Overrides ReadOnly Property TypeId() As String
          Get
              Return Id
          End Get
      End Property

      Public Overrides ReadOnly Property ImageKeys() As String
          Get
              Return "constant"
          End Get
      End Property

      Public Class action_noparam
          Inherits ElementResolverAction

          Public Sub New(ByVal attributes As ResolverActionAttributes)
              ' The subject and result ids repeat SubjectTypeIds and ResultTypeIds; change both
              ' places together.
              MyBase.New("noparam", attributes, ExcelXlRemoveDocInfoTypeType.Id, IntegerType.Id)
          End Sub

          Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
              ' Arguments of any kind make this False, so only the bare name resolves.
              Return accessor.Has0Params
          End Function

          Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
              ' The result is stored before resolved is set to True, and the same object is
              ' returned.
              accessor.result = IntegerType.Result(20)
              accessor.resolved = True

              Return accessor.result
          End Function
      End Class
  End Class
