' Resolves the constant msoTextureBottomLeft, looked up on the MsoTextureAlignment result, to the
' integer 6. One parameterless action produces the value and flags the accessor as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureBottomLeft Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureBottomLeftResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' NoVerb Or Constant sets both flags in a single attribute value.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureBottomLeft"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The result is a plain integer, not the alignment enumeration's type id.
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
      ' Built as the enumeration id plus the lower-cased constant name.
      Return "office.msotexturealignment.msotexturebottomleft"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' Image key shared by every constant resolver here; the enumeration resolvers use their own
      ' names.
      Return "constant"
    End Get
  End Property

  Public Class action_noparam : Inherits ElementResolverAction

    Sub New(ByVal attributes As ResolverActionAttributes)
      ' The third and fourth arguments mirror SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, OfficeMsoTextureAlignmentType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Only a parameterless access is accepted.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Alignment values run left to right along each row, top row first: row 2, column 0 gives 2
      ' × 3 + 0 = 6.
      accessor.Result = IntegerType.Result(6)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
