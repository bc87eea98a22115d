' Resolves the constant msoUnderlineWords, on a subject of type OfficeMsoTextUnderlineTypeType, to
' the integer 1 through a single parameterless action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoUnderlineWords Constant
<Export(GetType(IElementResolver))> _
Public Class msoUnderlineWordsResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' NoVerb and Constant combined into one attribute value.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoUnderlineWords"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' A plain integer, not the underline type's own id.
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' The subject is the text underline type id, so this constant is looked up on that type and
      ' not on a texture one.
      Return OfficeMsoTextUnderlineTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Underline type id plus the lower-cased constant name.
      Return "office.msotextunderlinetype.msounderlinewords"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' Image key shared with the other constant resolvers.
      Return "constant"
    End Get
  End Property

  Public Class action_noparam : Inherits ElementResolverAction

    Sub New(ByVal attributes As ResolverActionAttributes)
      ' The ids must match SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, OfficeMsoTextUnderlineTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Any parameter makes the action decline.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Other constants here also yield 1 (msoTextureTop, msoTexturePreset), under other subjects.
      accessor.Result = IntegerType.Result(1)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
