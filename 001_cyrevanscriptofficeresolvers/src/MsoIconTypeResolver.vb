' Yields a parameterless element whose value is an empty Result tagged with the
' OfficeMsoIconTypeType id. The class is exported through MEF as an IElementResolver.
' InitializeMetadata registers one action_noparam, whose CanHandle accepts only accessors without
' parameters and whose Execute fills accessor.result and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Returnes Icon type
''' </summary>
<Export(GetType(IElementResolver))>
Public Class MsoIconTypeResolver
  Inherits AbstractOfficeResolver

  ''' <summary>
  ''' Registered with ResolverActionAttributes.None, whereas the msoIcon value resolvers pass
  ''' Constant.
  ''' </summary>
  Protected Overrides Sub InitializeMetadata()
    ' set return and parameter types in constructor
    Dim action = New action_noparam(ResolverActionAttributes.None)
    _actions.Add(action)
  End Sub

  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoIconType"
    End Get
  End Property

  ''' <summary>
  ''' Equals the SubjectTypeIds of each msoIcon resolver here, so the type this resolver yields is
  ''' the subject those constant resolvers declare.
  ''' </summary>
  Public Overrides ReadOnly Property ResultTypeIds As String
    Get
      Return OfficeMsoIconTypeType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id As String
    Get
      Return "office.msoicontype"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msoicontype"
    End Get
  End Property

  Public Class action_noparam
    Inherits ElementResolverAction

    Public Sub New(attributes As ResolverActionAttributes)
      MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoIconTypeType.Id)
    End Sub

    Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
      If accessor.Has0Params Then Return True
      ' handles 0 params
      Return False
    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As ElementContext, accessor As ElementAccessor) As Object
      ' The Result carries a TypeId but no value; it is placed on the accessor before resolved is
      ' set, and the accessor's result is what gets returned.
      Dim value = New Result
      value.TypeId = OfficeMsoIconTypeType.Id
      accessor.result = value
      accessor.resolved = True
      Return accessor.result
    End Function
  End Class

End Class
