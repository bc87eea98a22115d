' Exports, through MEF, a resolver for the constant msoHyperlinkInlineShape. On an
' OfficeMsoHyperlinkTypeType subject, it returns the integer 2. Its Id is the hyperlink type id
' plus the lowercase constant name. It sits beside msoHyperlinkRange (0) and msoHyperlinkShape
' (1), so the three hyperlink constants take the values 0 to 2.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoHyperlinkInlineShapeResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Combines the Private and Constant flags for the only action, as the other constant
		' resolvers do.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoHyperlinkInlineShape"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoHyperlinkTypeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msohyperlinktype.msohyperlinkinlineshape"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Subject and result ids repeat SubjectTypeIds and ResultTypeIds above; changing one
			' side alone would make them disagree.
			MyBase.New("noparam", attributes, OfficeMsoHyperlinkTypeType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Returns True only when the accessor has no parameters.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Yields the fixed integer 2, the highest of the three hyperlink constants. The
			' accessor is flagged resolved after the result is assigned.
			accessor.result = IntegerType.Result(2)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
