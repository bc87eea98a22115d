' Resolves the constant msoTextureTopRight, looked up on the MsoTextureAlignment result, to the
' integer 2. Its one action takes no parameters and leaves the integer result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureTopRight Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureTopRightResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' NoVerb and Constant combined; the enumeration resolvers register with None.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureTopRight"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' Typed as a plain integer, not as the enumeration.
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
      ' Enumeration id followed by the lower-cased constant name.
      Return "office.msotexturealignment.msotexturetopright"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' Image key shared by the constant resolvers.
      Return "constant"
    End Get
  End Property

  Public Class action_noparam : Inherits ElementResolverAction

    Sub New(ByVal attributes As ResolverActionAttributes)
      ' The ids repeat SubjectTypeIds and ResultTypeIds; change them together.
      MyBase.New("noparam", attributes, OfficeMsoTextureAlignmentType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Any access with parameters is refused.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Top row, last column: 0 × 3 + 2 = 2; msoTextureUserDefined also yields 2 under the texture
      ' type subject.
      accessor.Result = IntegerType.Result(2)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
