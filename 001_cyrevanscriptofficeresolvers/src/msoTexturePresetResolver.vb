' Resolves the constant msoTexturePreset, looked up on the MsoTextureType result, to the integer
' 1. Its one parameterless action stores that integer on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTexturePreset Constant
<Export(GetType(IElementResolver))> _
Public Class msoTexturePresetResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Both flags in one combined value; the MsoTextureType resolver itself passes None.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTexturePreset"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' A plain integer, not the texture type's own type id.
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Texture type, not alignment: this constant hangs off the MsoTextureType resolver's result.
      Return OfficeMsoTextureTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Enumeration id office.msotexturetype plus the lower-cased constant name.
      Return "office.msotexturetype.msotexturepreset"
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
      ' Declines any access with parameters.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' msoTextureTop also yields 1; the two differ in subject type and Id.
      accessor.Result = IntegerType.Result(1)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
