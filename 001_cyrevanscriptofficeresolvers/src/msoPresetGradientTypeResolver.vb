' Turns a reference on the office subject into a value typed as the preset gradient type. That
' result type id is the subject type id of the gradient constant resolvers in this document. The
' class is exported through MEF as an IElementResolver and registers one zero-parameter action,
' whose Execute returns a Result that carries only that type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class MsoPresetGradientTypeResolver
	Inherits AbstractOfficeResolver
	Protected Overrides Sub InitializeMetadata()
		' Passes ResolverActionAttributes.None, whereas every constant resolver here passes
		' Iterator.
		Dim noparamAction As New action_noparam(ResolverActionAttributes.None)
		_actions.Add(noparamAction)
	End Sub
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "MsoPresetGradientType"
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return OfficeMsoPresetGradientTypeType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeType.Id
		End Get
	End Property
#Region "  Codified Members  "
	'Public property TypeId
	Public Shared ReadOnly Property Id() As String
		Get
			' Every gradient constant's Id in this document starts with this key, for example
			' office.msopresetgradienttype.msogradientocean.
			Return "office.msopresetgradienttype"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			' The constant resolvers all share the image key constant; this resolver returns a key
			' of its own.
			Return "msopresetgradienttype"
		End Get
	End Property
#End Region
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoPresetGradientTypeType.Id)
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
			' No value is attached; the resolved object is identified solely by its TypeId, which
			' is then stored on the accessor and returned.
			Dim r = New Result
			r.TypeId = OfficeMsoPresetGradientTypeType.Id
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
End Class
