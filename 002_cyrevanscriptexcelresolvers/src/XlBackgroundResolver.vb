' XlBackgroundResolver applies to the Excel type and, when accessed without parameters, yields a
' Result that carries only the ExcelXlBackgroundType id. That id is the subject type of the three
' background value resolvers in BackgroundValueResolvers.vb, so those constants belong to the type
' produced here.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlBackgroundResolver
  Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

  Protected Overrides Sub InitializeMetadata()
    ' The attribute argument is 0, with no Constant flag, as for the other type resolvers in this
    ' document.
    Dim action As New action_noparam(0)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "XlBackground"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return ExcelXlBackgroundType.Id
    End Get
  End Property
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelType.Id
    End Get
  End Property
  Public Shared Shadows ReadOnly Property Id As String
    Get
      ' The id excel.xlbackground is the prefix of the ids of the automatic, opaque and
      ' transparent value resolvers.
      Return "excel.xlbackground"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "xlbackground"
    End Get
  End Property
  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlBackgroundType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      ' Only an accessor with no parameters is accepted.
      If accessor.Has0Params Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' No value is stored in the Result. It carries just the background type id, which the value
      ' resolvers use as their subject.
      Dim result As New Result
      result.TypeId = ExcelXlBackgroundType.Id
      accessor.result = result
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
