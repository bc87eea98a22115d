' Makes an Office subject with no arguments resolve to a value typed as the alert button type.
' Every msoAlertButton constant resolver declares that type as its subject. The MEF export
' registers the class. InitializeMetadata adds a single action flagged None. The action's base
' constructor gets the Office and alert button type ids that SubjectTypeIds and ResultTypeIds
' report. Execute builds a value-free Result carrying only that type id and stores it in the
' accessor.
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class MsoAlertButtonTypeResolver
  Inherits AbstractOfficeResolver

  Protected Overrides Sub InitializeMetadata()
    ' None is passed here, unlike the Static flag on the constants under this type.
    Dim action As New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action)
  End Sub
  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoAlertButtonType"
    End Get
  End Property

  Public Overrides ReadOnly Property [ImageKeys] As String
    Get
      Return "msoalertbuttontype"
    End Get
  End Property


  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeMsoAlertButtonTypeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property


  ''' <summary>
  ''' The root "office" plus "msoalertbuttontype", which is the prefix of every alert button
  ''' constant's Id.
  ''' </summary>
  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoalertbuttontype"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId As String
    Get
      Return Id
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction
    Public Sub New(ByVal attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoAlertButtonTypeType.Id)
    End Sub
    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
      ' Returns False when any parameter is present.
      If (accessor.Has0Params) Then
        Return True
      Else
        Return False
      End If
    End Function

    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
      ' The Result carries no value, only the type id. That id is the subject type of the seven
      ' constants, which yield 0 through 6.
      Dim res As New Result
      res.TypeId = OfficeMsoAlertButtonTypeType.Id
      accessor.result = res
      ' Resolved is set after the result is stored, and the stored result is what gets returned.
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class
End Class
