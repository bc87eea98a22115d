' Exports a MEF resolver for msoHyperlinkRange, an integer constant read from an
' OfficeMsoHyperlinkTypeType value. It yields 0, the lowest of the three hyperlink constants. Its
' Id is office.msohyperlinktype plus the lowercase constant name, and ImageKeys uses the shared
' constant key.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoHyperlinkRangeResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Registers the only action as Private and Constant, combined with a bitwise Or.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoHyperlinkRange"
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
			Return "office.msohyperlinktype.msohyperlinkrange"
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
			' These subject and result type ids duplicate the outer SubjectTypeIds and
			' ResultTypeIds; they must be kept equal.
			MyBase.New("noparam", attributes, OfficeMsoHyperlinkTypeType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Any parameters on the accessor make this return False, so msoHyperlinkRange is handled
		''' only as a bare name.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Returns a real IntegerType result holding 0, not a missing value. Resolved is set
			' after the result is stored, and the same object is returned.
			accessor.result = IntegerType.Result(0)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
