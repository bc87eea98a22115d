' Exports a MEF resolver that maps MsoHyperlinkType, looked up on an OfficeType subject, to a
' value of OfficeMsoHyperlinkTypeType. The three hyperlink constant resolvers (msoHyperlinkRange,
' msoHyperlinkShape, msoHyperlinkInlineShape) name that type as their subject and return integers
' from it. A reference with arguments is not handled.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class MsoHyperlinkTypeResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		_actions.Add(New action_noparam(0))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MsoHyperlinkType"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoHyperlinkTypeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeType.Id
		End Get
	End Property

	''' <summary>
	''' Constant ids below this type are built as this id plus a dot and the constant's lowercase
	''' name, as in office.msohyperlinktype.msohyperlinkrange.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msohyperlinktype"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "msohyperlinktype"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The last two base arguments repeat SubjectTypeIds and ResultTypeIds of the outer
			' class, so both places must change together.
			MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoHyperlinkTypeType.Id)
		End Sub

		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Yields a type-only Result with no value. The resolved flag is set after the result
			' is assigned, and the same object is returned.
			Dim r As Result = New Result()
			r.TypeId = OfficeMsoHyperlinkTypeType.Id
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
