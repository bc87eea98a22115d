' Exposes MsoLineDashStyle as a script element that takes an Office subject and yields a typed
' value with no payload. The MEF export registers the class as an IElementResolver,
' InitializeMetadata adds its one action, and that action's CanHandle decides whether its Execute
' runs.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class MsoLineDashStyleResolver

  Inherits AbstractOfficeResolver

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(
      ByVal attributes As ResolverActionAttributes
    )
      ' The subject and result ids repeat SubjectTypeIds and ResultTypeIds below, so change them
      ' together.
      MyBase.New("noparam",
          attributes,
          OfficeType.Id,
          OfficeMsoLineDashStyleType.Id
      )
    End Sub

    Public Overrides Function CanHandle(
      ByVal resolver As IElementResolver,
      ByVal scope As Scope,
      ByVal context As ElementContext,
      ByVal accessor As ElementAccessor
    ) As Boolean
      ' Only a reference with zero parameters matches; any argument makes this action decline.
      If (accessor.Has0Params()) Then
        Return True
      End If
      Return False
    End Function

    Public Overrides Function Execute(
      ByVal resolver As IElementResolver,
      ByVal scope As Scope,
      ByVal context As ElementContext,
      ByVal accessor As ElementAccessor
    ) As Object

      ' The Result holds just a type id. Resolvers whose subject is OfficeMsoLineDashStyleType.Id,
      ' such as msoLineDash, take it as input.
      Dim result As New Result() With {.TypeId = OfficeMsoLineDashStyleType.Id}
      accessor.result = result
      accessor.resolved = True

      Return accessor.result
    End Function

  End Class

  Protected Overrides Sub InitializeMetadata()
    Dim actionInstance As ElementResolverAction

    actionInstance = New action_noparam(ResolverActionAttributes.None)
    _actions.Add(actionInstance)
  End Sub

  Public Overrides ReadOnly Property Name() As String
    Get
      Return "MsoLineDashStyle"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return OfficeMsoLineDashStyleType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  ''' <summary>
  ''' The dotted ids of the dash-style constant resolvers start with this string.
  ''' </summary>
  Public Shared ReadOnly Property Id() As String
    Get
      Return "office.msolinedashstyle"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys() As String
    Get
      Return "msolinedashstyle"
    End Get
  End Property
End Class
