' Resolves the constant msoTextureBottomRight, looked up on the MsoTextureAlignment result, to the
' integer 8, the highest alignment value. A single parameterless action sets the value on the
' accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureBottomRight Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureBottomRightResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Registered with NoVerb and Constant combined, where the enumeration resolvers use None.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureBottomRight"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Matches the result type id of the MsoTextureAlignment resolver, so the constant is
      ' resolved on that result.
      Return OfficeMsoTextureAlignmentType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Enumeration id followed by the lower-cased constant name.
      Return "office.msotexturealignment.msotexturebottomright"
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
      ' These two ids repeat SubjectTypeIds and ResultTypeIds; change them together.
      MyBase.New("noparam", attributes, OfficeMsoTextureAlignmentType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Any parameter makes this action decline.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Last cell of the three-by-three order: row 2, column 2 gives 2 × 3 + 2 = 8.
      accessor.Result = IntegerType.Result(8)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
