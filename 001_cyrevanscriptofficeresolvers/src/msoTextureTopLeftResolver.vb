' Resolves the constant msoTextureTopLeft, looked up on the MsoTextureAlignment result, to the
' integer 0, the lowest non-negative alignment value. One parameterless action sets and returns
' the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureTopLeft Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureTopLeftResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' NoVerb and Constant combined in one value; the enumeration resolvers pass None.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureTopLeft"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' Typed as a plain integer rather than as the enumeration.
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
      Return "office.msotexturealignment.msotexturetopleft"
    End Get
  End Property
  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      ' Same image key as every other constant resolver.
      Return "constant"
    End Get
  End Property

  Public Class action_noparam : Inherits ElementResolverAction

    Sub New(ByVal attributes As ResolverActionAttributes)
      ' The ids mirror SubjectTypeIds and ResultTypeIds; keep them in step.
      MyBase.New("noparam", attributes, OfficeMsoTextureAlignmentType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Any parameter makes the action decline.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' First cell of the three-by-three order, row 0 and column 0: 0 × 3 + 0 = 0.
      accessor.Result = IntegerType.Result(0)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
