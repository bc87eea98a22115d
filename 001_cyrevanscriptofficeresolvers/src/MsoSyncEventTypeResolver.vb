' Resolves the name MsoSyncEventType, used on an Office subject, into a typed result for the
' MsoSyncEventType type, and exports itself through MEF as an IElementResolver. InitializeMetadata
' registers a single action. That action accepts only accessors with no parameters. Its Execute
' builds a Result that carries just the type id, then stores it on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MsoSyncEventTypeResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
           ' The action is registered with no attributes, so it is not marked constant; it yields
           ' a type marker rather than a fixed value.
           Dim noparam_action = New action_noparam(ResolverActionAttributes.None)
		_actions.Add(noparam_action)
	End Sub

       Public Overrides ReadOnly Property Name() As String
           Get
               Return "MsoSyncEventType"
           End Get
       End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoSyncEventTypeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeType.Id
		End Get
	End Property

       Public Shared ReadOnly Property Id() As String
           Get
               Return "office.msosynceventtype"
           End Get
       End Property

       Public Overrides ReadOnly Property TypeId() As String
           Get
               Return Id
           End Get
       End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "msosynceventtype"
		End Get
	End Property

       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(ByVal attributes As ResolverActionAttributes)
               ' The subject and result ids passed here match SubjectTypeIds and ResultTypeIds, so
               ' the action and its resolver describe the same mapping.
               MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSyncEventTypeType.Id)
           End Sub

           Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
               ' Any accessor that carries arguments is rejected, so this action never sees
               ' parameters.
               If (accessor.Has0Params) Then
                   Return True
               End If
               Return False
           End Function

           Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
               ' No value is set, only TypeId; the result stands for the type itself.
               Dim result = New Result()
               result.TypeId = OfficeMsoSyncEventTypeType.Id

               accessor.result = result
               ' The result is written to the accessor and the accessor is flagged resolved before
               ' returning, so the caller can read the outcome from the accessor as well as from
               ' the return value.
               accessor.resolved = True
               Return accessor.result
           End Function

       End Class

   End Class
