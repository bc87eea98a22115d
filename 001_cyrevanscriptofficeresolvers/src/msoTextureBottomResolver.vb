' Resolves the constant msoTextureBottom under MsoTextureAlignment to the integer 7 through a
' single action that takes no parameters.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureBottom Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureBottomResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' Both flags go in one combined value; the enumeration resolvers register with None.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureBottom"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The constant is typed as a plain integer rather than as the enumeration type.
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' This subject id is the result type of the MsoTextureAlignment resolver, which is how the
      ' constant is reached from it.
      Return OfficeMsoTextureAlignmentType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Enumeration id plus this constant's lower-cased name.
      Return "office.msotexturealignment.msotexturebottom"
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
      ' Keep these ids in step with SubjectTypeIds and ResultTypeIds.
      MyBase.New("noparam", attributes, OfficeMsoTextureAlignmentType.Id, IntegerType.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
      ' Refuses any access that carries parameters.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Bottom row, middle column: 2 × 3 + 1 = 7.
      accessor.Result = IntegerType.Result(7)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
