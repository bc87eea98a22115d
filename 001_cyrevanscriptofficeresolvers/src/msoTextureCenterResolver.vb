' Resolves the constant msoTextureCenter under MsoTextureAlignment to the integer 4. Its one
' action accepts only a parameterless access, stores the integer result on the accessor and
' returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureCenter Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureCenterResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Both flags in one combined value, unlike the None used by the enumeration resolvers.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureCenter"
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
      ' Enumeration id plus the lower-cased constant name.
      Return "office.msotexturealignment.msotexturecenter"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' Key shared by the constant resolvers.
      Return "constant"
    End Get
  End Property

  Public Class action_noparam : Inherits ElementResolverAction

    Sub New(ByVal attributes As ResolverActionAttributes)
      ' Subject and result ids must stay equal to SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, OfficeMsoTextureAlignmentType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Any access with parameters is refused.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Middle row, middle column: 1 × 3 + 1 = 4.
      accessor.Result = IntegerType.Result(4)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
