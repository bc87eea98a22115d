' Resolves the constant msoTextureUserDefined, looked up on the MsoTextureType result, to the
' integer 2. One parameterless action stores the integer on the accessor, flags it resolved and
' returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureUserDefined Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureUserDefinedResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' NoVerb and Constant combined into one attribute value.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureUserDefined"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' Typed as a plain integer, not as the texture type.
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Ties this constant to the MsoTextureType resolver, whose result type it is.
      Return OfficeMsoTextureTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Enumeration id plus the lower-cased constant name.
      Return "office.msotexturetype.msotextureuserdefined"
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
      ' The ids mirror SubjectTypeIds and ResultTypeIds; change them together.
      MyBase.New("noparam", attributes, OfficeMsoTextureTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Only a parameterless access is accepted.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' msoTextureTopRight also yields 2, but under the alignment subject and a different Id.
      accessor.Result = IntegerType.Result(2)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
