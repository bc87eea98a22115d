' Resolves MsoTextureType, reached from an Office subject, to a result carrying the type id
' OfficeMsoTextureTypeType.Id and no value. The texture type constant resolvers (preset, user
' defined, mixed) declare that id as their subject, so they are reached through this result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' MsoTextureType Enumeration
<Export(GetType(IElementResolver))> _
Public Class MsoTextureTypeResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Registers one action with no attributes; the constant resolvers pass NoVerb Or Constant
    ' instead.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.None))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoTextureType"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeMsoTextureTypeType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Prefix for constant ids under this enumeration, e.g.
      ' office.msotexturetype.msotexturepreset.
      Return "office.msotexturetype"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msotexturetype"
    End Get
  End Property

  Public Class action_noparam : Inherits ElementResolverAction

    Sub New(ByVal attributes As ResolverActionAttributes)
      ' The third and fourth arguments repeat SubjectTypeIds and ResultTypeIds and must stay in
      ' step with them.
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTextureTypeType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Matches only when no parameters are given.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' Only TypeId is set on the new Result; the same object is kept on the accessor and
      ' returned.
      accessor.Result = New Result
      accessor.result.TypeId = OfficeMsoTextureTypeType.Id

      accessor.resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
