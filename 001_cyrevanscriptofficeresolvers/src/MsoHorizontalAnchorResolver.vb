' Exports, through MEF, the resolver that turns MsoHorizontalAnchor on an OfficeType subject into
' a value typed OfficeMsoHorizontalAnchorType. msoAnchorCenter and msoHorizontalAnchorMixed
' declare that type as their subject, so scripts reach those integer constants through this
' intermediate value. Only an argument-free reference is handled.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoHorizontalAnchorResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(0))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MsoHorizontalAnchor"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoHorizontalAnchorType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeType.Id
		End Get
	End Property

	''' <summary>
	''' Id is the prefix of the constant ids under it; for example,
	''' office.msohorizontalanchor.msoanchorcenter appends the constant's lowercase name after a
	''' dot.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msohorizontalanchor"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "msohorizontalanchor"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoHorizontalAnchorType.Id)
		End Sub

		''' <summary>
		''' Returns False whenever the accessor carries any parameters, so MsoHorizontalAnchor(…) is
		''' not handled by this action.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' The Result only records OfficeMsoHorizontalAnchorType.Id; the value carries no data
			' of its own and serves as the subject for the constant resolvers.
			Dim r As Result = New Result()
			r.TypeId = OfficeMsoHorizontalAnchorType.Id
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
