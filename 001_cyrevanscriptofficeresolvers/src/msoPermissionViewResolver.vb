' Gives msoPermissionView, read on an MsoPermission subject, the integer value 1.
' InitializeMetadata registers one private action that takes only parameterless access. Its
' Execute builds the integer result, stores it in accessor.result, sets accessor.resolved and
' returns it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>  _
Public Class msoPermissionViewResolver
  Inherits AbstractOfficeResolver
#Region "AbstractElementResolver"

  Protected Overrides Sub InitializeMetadata()
    ' This is the only action for this class, added to the inherited _actions list.
    Dim action As New action_noparam(ResolverActionAttributes.Private)
    _actions.Add(action)

  End Sub
#End Region

#Region "IElementResolver"

  Public Overrides ReadOnly Property Name As String
    Get
      Return "msoPermissionView"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return IntegerType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      ' Same subject id as msoPermissionRead, which also resolves to 1.
      Return OfficeMsoPermissionType.Id
    End Get
  End Property

  Public Shared ReadOnly Property Id() As String
    Get
      ' A separate id from msoPermissionRead, although the value is the same.
      Return "office.msopermission.msopermissionview"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "constant"
    End Get
  End Property

#End Region

#Region "Action commands"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeMsoPermissionType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Returns False whenever parameters are given.
            If (accessor.Has0Params) Then Return True Else Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            ' Example: msoPermissionView and msoPermissionRead both evaluate to 1.
            Dim intResult As Result = IntegerType.Result(1)
            accessor.result = intResult
            accessor.resolved = True
            ' accessor.result and the return value are one object.
            Return accessor.result

        End Function

    End Class
#End Region

End Class
