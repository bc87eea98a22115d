' Resolves MsoTextureAlignment, reached from an Office subject, to a result that carries the type
' id OfficeMsoTextureAlignmentType.Id and no value. The texture alignment constant resolvers take
' that same id as their subject, so they are looked up on this result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' MsoTextureAlignment Enumeration
<Export(GetType(IElementResolver))> _
Public Class MsoTextureAlignmentResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' One action is registered, with no attributes, where the constant resolvers pass NoVerb Or
    ' Constant.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.None))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoTextureAlignment"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeMsoTextureAlignmentType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Constant ids under this enumeration extend this id with their own lower-cased names, e.g.
      ' office.msotexturealignment.msotexturetop.
      Return "office.msotexturealignment"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msotexturealignment"
    End Get
  End Property

  Public Class action_noparam : Inherits ElementResolverAction

    Sub New(ByVal attributes As ResolverActionAttributes)
      ' The subject and result ids here mirror SubjectTypeIds and ResultTypeIds; change them
      ' together.
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoTextureAlignmentType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Any access that carries parameters is refused.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

      ' A new Result is built on each call, tagged with the type only, then stored on the accessor
      ' and also returned.
      accessor.Result = New Result
      accessor.result.TypeId = OfficeMsoTextureAlignmentType.Id

      accessor.resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
