' Resolves the constant msoTextureLeft, looked up on the MsoTextureAlignment result, to the
' integer 3 through one action that takes no parameters.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports UIACore = cyrevan.script.core
' msoTextureLeft Constant
<Export(GetType(IElementResolver))> _
Public Class msoTextureLeftResolver : Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' NoVerb and Constant are combined into one attribute value; the enumeration resolvers pass
    ' None.
    Me._actions.Add(New action_noparam(ResolverActionAttributes.NoVerb Or ResolverActionAttributes.Constant))
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoTextureLeft"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      ' The constant's value is a plain integer, not of the enumeration type.
      Return IntegerType.Id
    End Get
  End Property


  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      ' Same id the MsoTextureAlignment resolver returns as its result type, which links the two.
      Return OfficeMsoTextureAlignmentType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      ' Enumeration id followed by the lower-cased constant name.
      Return "office.msotexturealignment.msotextureleft"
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
      ' Only a parameterless access matches.
      If accessor.Has0Params Then Return True

      Return False
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' Middle row, first column: 1 × 3 + 0 = 3.
      accessor.Result = IntegerType.Result(3)
      accessor.Resolved = True

      Return accessor.Result
    End Function


  End Class


End Class
