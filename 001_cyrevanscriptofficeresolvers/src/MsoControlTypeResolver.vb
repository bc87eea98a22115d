' Resolves the Office element "MsoControlType" into a typed result. MEF finds this class through
' its IElementResolver export. Office is the subject type and the control-type type is the result
' type. InitializeMetadata adds the nested action, which accepts only parameterless access. It
' writes a type-tagged Result onto the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'-----------------------------------------------------------------------
<Export(GetType(IElementResolver))> _
Public Class MsoControlTypeResolver
  Inherits AbstractOfficeResolver

  '--------------------------------------------------------------------------------
  Protected Overrides Sub InitializeMetadata()
    ' Adds this class's single action, with no attributes, to the inherited action list.
    Dim a As New action_noparam(ResolverActionAttributes.None)
    _actions.Add(a)
  End Sub

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoControlType"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' Kept equal to the result id used by action_noparam's constructor and Execute; changing one
      ' alone breaks that agreement.
      Return OfficeMsoControlTypeType.Id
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
      Return "office.msocontroltype"
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property TypeId As String
    Get
      ' Returns the shared Id, so the per-instance TypeId cannot drift from the static value.
      Return MsoControlTypeResolver.Id
    End Get
  End Property

  '--------------------------------------------------------------------------------
  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msocontroltype"
    End Get
  End Property

  '======================================================================
  Public Class action_noparam
    Inherits ElementResolverAction

    '--------------------------------------------------------------------------------
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      ' "noparam" names the action; the two ids repeat the resolver's subject and result types.
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoControlTypeType.Id)
    End Sub

    '--------------------------------------------------------------------------------
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Rejects any access that supplies parameters; for example, an access with two parameters
      ' returns False here.
      If Not accessor.Has0Params Then Return False

      Return True
    End Function

    '--------------------------------------------------------------------------------
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' A fresh, empty Result is created on each call; only its TypeId is filled in.
      Dim res As New Result
      res.TypeId = OfficeMsoControlTypeType.Id
      accessor.result = res
      ' The flag is set after the result is assigned, so the accessor holds the result whenever it
      ' reports resolved.
      accessor.resolved = True

      ' Returns the same object just assigned to accessor.result.
      Return accessor.result
    End Function

  End Class

End Class
