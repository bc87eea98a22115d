' Resolves the constant msoTextureTypeMixed, looked up on the MsoTextureType result, to the
' integer -2 through one parameterless action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureTypeMixed Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureTypeMixedResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Both flags in one combined value; the MsoTextureType resolver passes None.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureTypeMixed"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' A plain integer result, not the texture type's own type id.
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' This is the MsoTextureType resolver's result type, the link between the two.
      Return OfficeMsoTextureTypeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Enumeration id office.msotexturetype plus the lower-cased constant name.
      Return "office.msotexturetype.msotexturetypemixed"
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
      ' Keep these ids equal to SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, OfficeMsoTextureTypeType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Declines any access that carries parameters.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Same -2 as msoTextureAlignmentMixed, under a different subject type and Id; it is the only
      ' negative texture type value, beside 1 and 2.
      accessor.Result = IntegerType.Result(-2)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
