' Resolves the zero-argument element MsoPermission on an office subject into a result object that
' holds no value, only the MsoPermission type id. The Export attribute registers the class with
' MEF, InitializeMetadata adds its single public action, and that action's CanHandle and Execute
' decide whether to match and then build the result on the accessor passed in.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover the class as an IElementResolver,
''' so no explicit registration call is needed.
''' </summary>
<Export(GetType(IElementResolver))>  _
Public Class MsoPermissionResolver
  Inherits AbstractOfficeResolver
#Region "AbstractElementResolver"

  Protected Overrides Sub InitializeMetadata()
    ' Public, unlike the constant resolvers whose actions are Private; the subject and result ids
    ' the action passes must match SubjectTypeIds and ResultTypeIds below.
    Dim action As New action_noparam(ResolverActionAttributes.Public)
    _actions.Add(action)

  End Sub
#End Region

#Region "IElementResolver"

  Public Overrides ReadOnly Property Name As String
    Get
      Return "MsoPermission"
    End Get
  End Property

  Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
      Return OfficeMsoPermissionType.Id
    End Get
  End Property

  Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
      Return OfficeType.Id
    End Get
  End Property

  ''' <summary>
  ''' This id is the prefix of every permission constant id, such as
  ''' office.msopermission.msopermissionread.
  ''' </summary>
  Public Shared ReadOnly Property Id() As String
    Get
      Return "office.msopermission"
    End Get
  End Property

  Public Overrides ReadOnly Property TypeId() As String
    Get
      Return Id
    End Get
  End Property

  Public Overrides ReadOnly Property ImageKeys As String
    Get
      Return "msopermission"
    End Get
  End Property

#End Region

#Region "Action commands"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPermissionType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Any argument makes this False, so the action matches only a bare MsoPermission
            ' access.
            If (accessor.Has0Params) Then Return True Else Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object

            ' The result carries only a type id and no value, so it stands for an
            ' MsoPermission-typed object rather than a number.
            Dim Result = New Result()
            Result.TypeId = OfficeMsoPermissionType.Id 
            accessor.result = Result 
            ' The flag is set after result is stored, so a reader that sees resolved already finds
            ' the result.
            accessor.resolved = True 
            Return accessor.result

        End Function

    End Class
#End Region

End Class
