' Exported through MEF as an IElementResolver, this resolver exposes the integer constant
' xlRangeAutoFormatReport6. It declares as its subject the ExcelXlRangeAutoFormatType type id,
' which the XlRangeAutoFormat resolver yields. Its one action accepts an access with no parameters
' and answers with an IntegerType Result holding 26.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlRangeAutoFormatReport6Resolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' One action is registered, flagged HasNoParams to agree with the zero-parameter test in
    ' CanHandle.
    Dim a = New action_noparam(ResolverActionAttributes.HasNoParams)
    _actions.Add(a)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "xlRangeAutoFormatReport6"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelXlRangeAutoFormatType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.xlrangeautoformat.xlrangeautoformatreport6"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' Subject and result type ids given to the base match this resolver's SubjectTypeIds and
      ' ResultTypeIds.
      MyBase.New("noparam", attributes, ExcelXlRangeAutoFormatType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Any access carrying one or more parameters yields False, so this action declines it.
      If accessor.Has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim value = 26
      Dim r As Result = IntegerType.Result(value)
      ' The Result is recorded on the accessor, the accessor is marked resolved, and the same
      ' Result is returned.
      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
