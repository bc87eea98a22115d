' Exported through MEF as an IElementResolver, this resolver handles the name XlRangeAutoFormat.
' It declares an Excel-typed subject and yields a value tagged with the ExcelXlRangeAutoFormatType
' type id. That same type id is the subject type of every xlRangeAutoFormat* member resolver, so
' the value it yields is what those member constants are resolved against. Its single action
' accepts only a parameterless access.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves calls to the global enumerator
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlRangeAutoFormatResolver
  Inherits AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' This action is registered with ResolverActionAttributes.None rather than HasNoParams, so the
    ' zero-parameter check is made only in CanHandle.
    Dim a = New action_noparam(ResolverActionAttributes.None)
    _actions.Add(a)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlRangeAutoFormat"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlRangeAutoFormatType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.xlrangeautoformat"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xlrangeautoformat"
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      ' The subject and result type ids passed here match the enclosing resolver's SubjectTypeIds
      ' and ResultTypeIds.
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlRangeAutoFormatType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' An access with one or more parameters returns False, and this action declines it.
      If accessor.Has0Params Then Return True
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The Result gets only a type id and no value, so what it carries forward is its type,
      ' ExcelXlRangeAutoFormatType.Id.
      Dim r As Result = New Result()
      r.TypeId = ExcelXlRangeAutoFormatType.Id

      accessor.result = r
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
