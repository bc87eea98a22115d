' Resolves the Office element "MsoCTPDockPosition" into a typed result. MEF discovers the class
' through its IElementResolver export. The resolver declares Office as its subject type and the
' dock-position type as its result type. InitializeMetadata registers the nested zero-parameter
' action. That action produces a Result tagged with the result type id and records it on the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'-----------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class MsoCTPDockPositionResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    ' Registers the one action this class defines in the inherited _actions list, with no special
    ' attributes.
    Dim a As New action_noparam(ResolverActionAttributes.None)
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoCTPDockPosition"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' Must match the result type id passed to the action's base constructor and stamped in
      ' Execute, or the declared and produced types diverge.
      Return OfficeMsoCTPDockPositionType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoctpdockposition"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Delegates to the shared Id so that instance and static lookups return the same identifier.
      Return MsoCTPDockPositionResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msoctpdockposition"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' Passes the action name, then the subject type and the result type, which mirror the
      ' resolver's SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoCTPDockPositionType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Any access that carries arguments is rejected, so a call with one parameter falls through
      ' to other handlers.
      If Not accessor.Has0Params Then Return False

      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' The Result holds no value of its own; its type id alone identifies what was resolved.
      Dim res As New Result
      res.TypeId = OfficeMsoCTPDockPositionType.Id
      accessor.result = res
      ' The result is stored before the resolved flag is set, so the accessor never reports
      ' resolved while holding no result.
      accessor.resolved = True

      Return accessor.result
    End Function

  End Class

End Class
