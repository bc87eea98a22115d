' Exports a MEF resolver for the constant msoGradientDiagonalUp. Taken on an
' OfficeMsoGradientStyleType subject, it returns the integer 3. It is one of seven gradient-style
' constant resolvers that share this exact shape and differ only in name, Id and value. Its Id is
' the gradient style id plus a dot and the lowercase name.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class msoGradientDiagonalUpResolver
	Inherits AbstractOfficeResolver

	Protected Overrides Sub InitializeMetadata()
		' Private Or Constant sets both flags on the action, in contrast to the parent
		' MsoGradientStyle resolver, which passes none.
		_actions.Add(New action_noparam(ResolverActionAttributes.Private Or ResolverActionAttributes.Constant))
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoGradientDiagonalUp"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoGradientStyleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.msogradientstyle.msogradientdiagonalup"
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
			' Subject OfficeMsoGradientStyleType and result IntegerType mirror the outer
			' SubjectTypeIds and ResultTypeIds; edit them together.
			MyBase.New("noparam", attributes, OfficeMsoGradientStyleType.Id, IntegerType.Id)
		End Sub

		''' <summary>
		''' Accepts a reference only when it has zero parameters; any argument makes it return
		''' False.
		''' </summary>
		Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function
		Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' Stores the IntegerType result before setting resolved, then returns that same stored
			' object.
			accessor.result = IntegerType.Result(3)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
