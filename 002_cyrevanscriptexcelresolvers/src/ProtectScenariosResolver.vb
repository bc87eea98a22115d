' Exposes a worksheet's ProtectScenarios flag to scripts as a read-only Boolean. The resolver is
' exported through MEF as an IElementResolver. It registers one action in InitializeMetadata and
' advertises a worksheet subject with a Boolean result. At run time the action's CanHandle accepts
' only a previous result typed as a worksheet, and Execute reads the flag from that worksheet
' object and stores it on the accessor as a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ProtectScenariosResolver
  Inherits AbstractExcelResolver


  Public Sub New()
  End Sub

  Protected Overrides Sub InitializeMetadata()
    ' The action is built with the zero value of ResolverActionAttributes and declares no
    ' parameters, so it only reads.
    Dim act As New action_worksheet_protectscenarios(CType(0, common.ResolverActionAttributes))
    _actions.Add(act)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "ProtectScenarios"
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return ExcelWorksheetType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return BooleanType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "excel.protectscenarios"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Returns the shared Id, so lookups by instance and by type agree.
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "protectscenarios"
    End Get
  End Property

  Public Class action_worksheet_protectscenarios
    Inherits ElementResolverAction

    Sub New(attributes As ResolverActionAttributes)
      MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, BooleanType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If (accessor.prev.result.TypeId = ExcelWorksheetType.Id) Then Return True
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
      Dim obj = accessor.prev.result.Obj
      Dim value = obj.ProtectScenarios
      accessor.result = BooleanType.Result(value)
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
