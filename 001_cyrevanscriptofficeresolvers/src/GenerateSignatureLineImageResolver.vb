' Exposes GenerateSignatureLineImage on signature provider objects as a script call with four
' arguments. InitializeMetadata registers one action with typed parameters in a fixed order.
' Execute reads the same four positional accessor parameters, passes them to the wrapped object's
' GenerateSignatureLineImage, and wraps whatever comes back as an ObjectType result.
#Region "Imports directives"
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
#End Region

#Region "Resolver GenerateSignatureLineImage"
''' <summary>
''' Resolver GenerateSignatureLineImage
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class GenerateSignatureLineImageResolver
	Inherits AbstractOfficeResolver

	#Region "Actions of Resolver GenerateSignatureLineImage"
	''' <summary>
	''' Matches only previous results typed OfficeSignatureProviderType and declares ObjectType as
	''' its result type.
	''' </summary>
	Public Class action_signatureprovider_generatesignaturelineimage
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("signatureprovider", attributes, OfficeSignatureProviderType.Id, ObjectType.Id)
		End Sub


		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Dispatch is by exact type id, and accessor.prev must not be Nothing.
			If accessor.prev.result.TypeId = OfficeSignatureProviderType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' get $this value
			Dim m_this = accessor.prev.result.Obj
			' get parameters
			Dim siglnimg = ScriptUtils.ParseAccessorParam(accessor.param1)
			' param1 to param4 map by position to siglnimg, psigsetup, psiginfo and XmlDsigStream,
			' matching the Add order in InitializeMetadata.
			Dim psigsetup = ScriptUtils.ParseAccessorParam(accessor.param2)
			Dim psiginfo = ScriptUtils.ParseAccessorParam(accessor.param3)
			Dim XmlDsigStream = ScriptUtils.ParseAccessorParam(accessor.param4)
			' get value
			Dim value = m_this.GenerateSignatureLineImage(siglnimg,psigsetup,psiginfo,XmlDsigStream)
			' The return value is wrapped as a plain ObjectType, so later steps see the generic
			' object id rather than a more specific type.
			accessor.result = ObjectType.Result(value)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	#End Region
	

	#Region "Resolver GenerateSignatureLineImage Initialization"
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "GenerateSignatureLineImage"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return OfficeSignatureProviderType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ObjectType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "office.generatesignaturelineimage"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "generatesignaturelineimage"
		End Get
	End Property

	Protected Overrides Sub InitializeMetadata()
		' add action action_signatureprovider_generatesignaturelineimage
		Dim action_signatureprovider_generatesignaturelineimage__0 = New action_signatureprovider_generatesignaturelineimage(0)
		' siglnimg is declared with the OfficeSignatureLineImageType id, and psigsetup and
		' psiginfo are declared with the signature setup and signature info ids.
		Dim action_signatureprovider_generatesignaturelineimage__siglnimg__0 = New ElementResolverParameter("siglnimg", OfficeSignatureLineImageType.Id, False)
		action_signatureprovider_generatesignaturelineimage__0.Add(action_signatureprovider_generatesignaturelineimage__siglnimg__0)
		Dim action_signatureprovider_generatesignaturelineimage__psigsetup__1 = New ElementResolverParameter("psigsetup", OfficeSignatureSetupType.Id, False)
		action_signatureprovider_generatesignaturelineimage__0.Add(action_signatureprovider_generatesignaturelineimage__psigsetup__1)
		Dim action_signatureprovider_generatesignaturelineimage__psiginfo__2 = New ElementResolverParameter("psiginfo", OfficeSignatureInfoType.Id, False)
		action_signatureprovider_generatesignaturelineimage__0.Add(action_signatureprovider_generatesignaturelineimage__psiginfo__2)
		' XmlDsigStream is declared as a generic ObjectType and is the last of the four
		' parameters, matching param4.
		Dim action_signatureprovider_generatesignaturelineimage__XmlDsigStream__3 = New ElementResolverParameter("XmlDsigStream", ObjectType.Id, False)
		action_signatureprovider_generatesignaturelineimage__0.Add(action_signatureprovider_generatesignaturelineimage__XmlDsigStream__3)
		' The action is built with attribute value 0 and appended to the inherited _actions list
		' after all four parameters are attached.
		_actions.Add(action_signatureprovider_generatesignaturelineimage__0)
	End Sub
	#End Region
End Class
#End Region
