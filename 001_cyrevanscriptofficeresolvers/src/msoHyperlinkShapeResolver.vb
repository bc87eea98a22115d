' Exports, through MEF, a resolver for the constant msoHyperlinkShape. Taken on an
' OfficeMsoHyperlinkTypeType subject, it returns the integer 1, between msoHyperlinkRange (0) and
' msoHyperlinkInlineShape (2). Its Id appends the lowercase constant name to the hyperlink type
' id. It has one argument-free action flagged Private and Constant.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoHyperlinkShapeResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Puts both Private and Constant on the single action through a bitwise Or of the flags.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoHyperlinkShape"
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
			Return "office.msohyperlinktype.msohyperlinkshape"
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
			' The subject and result ids passed to the base must match SubjectTypeIds and
			' ResultTypeIds of the outer class.
			MyBase.New("noparam", attributes, OfficeMsoHyperlinkTypeType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Accepts only an access with zero parameters; with arguments the action returns False.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Produces the fixed integer 1. The result is stored first, then the accessor is
			' flagged resolved, and the stored object is returned.
			accessor.result = IntegerType.Result(1)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
