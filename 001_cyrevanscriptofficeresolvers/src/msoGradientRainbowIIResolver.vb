' Supplies one fixed integer to scripts. The class is exported through MEF as an IElementResolver
' and registers a single zero-parameter action flagged Iterator, and that action stores the
' integer on the accessor it receives. Its subject type id equals the result type id of
' MsoPresetGradientTypeResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class msoGradientRainbowIIResolver
	Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
		Dim noparamAction As New action_noparam(ResolverActionAttributes.Iterator)
		_actions.Add(noparamAction)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "msoGradientRainbowII"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeMsoPresetGradientTypeType.Id
		End Get
	End Property
#Region "  Codified Members  "
	'Public property TypeId
	Public Shared ReadOnly Property Id() As String
		Get
			' Shared, so the key can be read without an instance. It appends the lowercased Name
			' to MsoPresetGradientTypeResolver.Id.
			Return "office.msopresetgradienttype.msogradientrainbowii"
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
#End Region
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetGradientTypeType.Id, IntegerType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a reference with no arguments is accepted; any arguments give False.
			If accessor.Has0Params Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As common.IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Here the value is 17: the accessor's result becomes IntegerType.Result(17), it is
			' marked resolved, and that same stored object is returned.
			Dim r = IntegerType.Result(17)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
