' Resolves the constant msoTextureTop under MsoTextureAlignment to the integer 1 through a single
' parameterless action.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureTop Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureTopResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Both flags combined into one attribute value, where the enumeration resolvers pass None.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureTop"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' A plain integer result, not the enumeration's type id.
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Links this constant to the MsoTextureAlignment resolver, whose result type is this id.
      Return OfficeMsoTextureAlignmentType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Enumeration id plus the lower-cased constant name.
      Return "office.msotexturealignment.msotexturetop"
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
      ' Must agree with SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, OfficeMsoTextureAlignmentType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Only a parameterless access matches.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Top row, middle column: 0 × 3 + 1 = 1; msoTexturePreset also yields 1 but under the
      ' texture type subject.
      accessor.Result = IntegerType.Result(1)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
