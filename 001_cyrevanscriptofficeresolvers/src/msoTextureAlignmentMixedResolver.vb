' Resolves the constant msoTextureAlignmentMixed, looked up on the MsoTextureAlignment result, to
' the integer -2. Its single parameterless action builds the value through IntegerType.Result and
' marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureAlignmentMixed Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureAlignmentMixedResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Both flags are combined into one value; the enumeration resolvers register with None
    ' instead.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureAlignmentMixed"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The value is typed as a plain integer, not as the enumeration type it sits under.
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeMsoTextureAlignmentType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' The enumeration id followed by this constant's lower-cased name.
      Return "office.msotexturealignment.msotexturealignmentmixed"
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

  Public Class action_noparam : Inherits ElementResolverAction

    Sub New(ByVal attributes As ResolverActionAttributes)
      ' Subject and result ids repeat SubjectTypeIds and ResultTypeIds; keep them in step.
      MyBase.New("noparam", attributes, OfficeMsoTextureAlignmentType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Any access with parameters is refused.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The only negative alignment value; the other alignment constants use 0 to 8.
      accessor.Result = IntegerType.Result(-2)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
