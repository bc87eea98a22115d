' Exposes sixteen camera-preset names to the script engine as named integer constants, with one
' resolver class per name. Each class is exported through MEF as an IElementResolver. Each reports
' a mixed-case Name, a lowercase dotted Id, and the integer and preset-camera type ids. In
' InitializeMetadata, each registers a single nested action. When a script refers to the name with
' no arguments, that action's CanHandle accepts the access, and Execute wraps a fixed integer in
' an IntegerType result, stores it on the accessor and marks the accessor resolved. No Execute
' reads the subject, scope or context, so the number returned depends only on which class handles
' the access.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyObliqueTopRight
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyObliqueTopRightResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' Builds the one action this resolver contributes and appends it to the inherited _actions
	''' list. The SingleSelect attribute passes unchanged into the action's base constructor.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	''' <summary>
	''' The display name differs from Id only in letter case and the office.msopresetcamera prefix,
	''' so a rename has to touch both strings and the class name.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyObliqueTopRight"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	''' <summary>
	''' Id is Shared so it can be read without an instance. TypeId below returns this same string,
	''' so the shared and instance views of the identifier cannot drift apart.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameralegacyobliquetopright"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Every resolver in this set returns the same "constant" key, so all sixteen names share one
	''' image key.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	''' <summary>
	''' Each resolver nests its own class called action_noparam. Nested types are distinct, for
	''' example msoCameraLegacyObliqueTopRightResolver.action_noparam, so repeating the name across
	''' classes causes no clash.
	''' </summary>
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' The subject and result ids passed here must match SubjectTypeIds and ResultTypeIds
			' above. If one is changed without the other, the action would describe types the
			' resolver does not report.
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Only a parameterless access is accepted. A reference such as
			' msoCameraLegacyObliqueTopRight(1) makes Has0Params false, so this action declines,
			' and it is the only action this class adds.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' The value is a literal, not computed, and the resolver, scope and context arguments
			' are all ignored. Any zero-argument access therefore yields 3 wrapped as an integer
			' result.
			Dim res As Result = IntegerType.Result(3)
			' The result is stored before resolved is set, so once the flag reads True the
			' accessor already holds this value. The method returns what it just stored, so the
			' return value and the accessor agree.
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyObliqueTopRightResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveBottomLeft
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveBottomLeftResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' Registers the same single zero-argument SingleSelect action as every other resolver here.
	''' Only the number in Execute differs.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveBottomLeft"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' The lowercase dotted Id mirrors Name with the office.msopresetcamera prefix and must
			' stay in step with it on any rename.
			Return "office.msopresetcamera.msocameralegacyperspectivebottomleft"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 16 for msoCameraLegacyPerspectiveBottomLeft. The number is fixed per class
			' and not derived from declaration order: the class before yields 3 and the one after
			' yields 17.
			Dim res As Result = IntegerType.Result(16)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveBottomLeftResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveBottom
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveBottomResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveBottom"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' This is the identifier for msoCameraLegacyPerspectiveBottom. It is shared through
			' TypeId exactly as in the other resolvers.
			Return "office.msopresetcamera.msocameralegacyperspectivebottom"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Has0Params is the only test applied. A call carrying one or more arguments falls
			' through to False.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns the constant 17. Bottom, BottomLeft and BottomRight yield 17, 16 and 18, so
			' the numbers do not follow left-to-right wording.
			Dim res As Result = IntegerType.Result(17)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveBottomResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveBottomRight
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveBottomRightResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' One action per resolver, created fresh each time metadata is initialized and added to the
	''' inherited list.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveBottomRight"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameralegacyperspectivebottomright"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' Every resolver in this set names its action "noparam", so the action name alone does
			' not tell the sixteen apart. The owning resolver does.
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Yields 18. As in every Execute here, the assignments to result and then resolved
			' leave the accessor fully populated before the method returns.
			Dim res As Result = IntegerType.Result(18)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveBottomRightResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveFront
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveFrontResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	''' <summary>
	''' The display name must match the Id below apart from case and prefix, as in each class.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveFront"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameralegacyperspectivefront"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Rejects any access with parameters. With no other action registered,
			' msoCameraLegacyPerspectiveFront is usable only as a bare name.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Front maps to 14, which lies between Left (13) and Right (15) in the two classes
			' that follow.
			Dim res As Result = IntegerType.Result(14)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveFrontResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveLeft
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveLeftResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' This is the same one-action setup. Changing the attributes here affects only this resolver,
	''' since each builds its own action instance.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveLeft"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' This is the lowercase identifier for the left legacy perspective preset, returned
			' unchanged by TypeId.
			Return "office.msopresetcamera.msocameralegacyperspectiveleft"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Gives 13, the lowest of the three side values among the legacy perspective resolvers
			' (Left 13, Front 14, Right 15).
			Dim res As Result = IntegerType.Result(13)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveLeftResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveRight
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveRightResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveRight"
		End Get
	End Property

	''' <summary>
	''' Both type-id properties return exactly the ids passed to the nested action's constructor:
	''' IntegerType.Id for the result and OfficeMsoPresetCameraType.Id for the subject.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameralegacyperspectiveright"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' True only for zero parameters. Any argument list, even one that would be ignored,
			' makes this action decline.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Gives 15. Nothing about the subject is read, so repeated accesses always produce 15.
			Dim res As Result = IntegerType.Result(15)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveRightResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveTopLeft
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveTopLeftResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' Creates and stores the lone zero-argument action. The Execute it holds is the only place
	''' this resolver's value is set.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveTopLeft"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' The lowercase Id for msoCameraLegacyPerspectiveTopLeft is used both as the Shared Id
			' and, through TypeId, on instances.
			Return "office.msopresetcamera.msocameralegacyperspectivetopleft"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 10, the smallest value among the nine legacy perspective resolvers, whose
			' values run from 10 to 18.
			Dim res As Result = IntegerType.Result(10)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveTopLeftResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveTop
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveTopResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	''' <summary>
	''' The display name is msoCameraLegacyPerspectiveTop. Its Id is the same text lowercased with
	''' the office.msopresetcamera prefix.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveTop"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameralegacyperspectivetop"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Accepts only the bare name. A parameterised reference returns False here.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Top yields 11, between TopLeft (10) and TopRight (12).
			Dim res As Result = IntegerType.Result(11)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveTopResolver

'Identifier
'Office.MsoPresetCamera.msoCameraLegacyPerspectiveTopRight
<Export(GetType(IElementResolver))>
Public Class msoCameraLegacyPerspectiveTopRightResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' Same registration pattern: one SingleSelect action with no parameters, appended to the
	''' inherited _actions.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraLegacyPerspectiveTopRight"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameralegacyperspectivetopright"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' The constructor arguments here are identical to every other action in this set. Only
			' the literal in Execute distinguishes them.
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 12, the highest of the top row of legacy perspective values (TopLeft 10, Top
			' 11, TopRight 12).
			Dim res As Result = IntegerType.Result(12)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraLegacyPerspectiveTopRightResolver

'Identifier
'Office.MsoPresetCamera.msoCameraObliqueBottomLeft
<Export(GetType(IElementResolver))>
Public Class msoCameraObliqueBottomLeftResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' Registers the single zero-argument action for msoCameraObliqueBottomLeft. The non-legacy
	''' oblique resolvers follow the same pattern as the legacy ones.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraObliqueBottomLeft"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' The Id carries no "legacy" segment, matching the Name, which also lacks it.
			Return "office.msopresetcamera.msocameraobliquebottomleft"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 45, the first of the oblique bottom row: BottomLeft 45, Bottom 46,
			' BottomRight 47.
			Dim res As Result = IntegerType.Result(45)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraObliqueBottomLeftResolver

'Identifier
'Office.MsoPresetCamera.msoCameraObliqueBottom
<Export(GetType(IElementResolver))>
Public Class msoCameraObliqueBottomResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	''' <summary>
	''' The display name must stay consistent with the Id string below apart from case and prefix.
	''' </summary>
	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraObliqueBottom"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameraobliquebottom"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' The parameter count is the only gate. The resolver, scope and context arguments do
			' not influence the decision.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Yields 46 for msoCameraObliqueBottom, fixed regardless of subject or context.
			Dim res As Result = IntegerType.Result(46)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraObliqueBottomResolver

'Identifier
'Office.MsoPresetCamera.msoCameraObliqueBottomRight
<Export(GetType(IElementResolver))>
Public Class msoCameraObliqueBottomRightResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' One action, created here and owned by the inherited list. No other setup is needed before
	''' Execute can run.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraObliqueBottomRight"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameraobliquebottomright"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' The subject type is the preset-camera type and the result type is integer, matching
			' the properties reported by the enclosing resolver.
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 47, the highest value among the oblique resolvers in this set.
			Dim res As Result = IntegerType.Result(47)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraObliqueBottomRightResolver

'Identifier
'Office.MsoPresetCamera.msoCameraObliqueLeft
<Export(GetType(IElementResolver))>
Public Class msoCameraObliqueLeftResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraObliqueLeft"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' This is the lowercase dotted identifier for msoCameraObliqueLeft, exposed on
			' instances through TypeId.
			Return "office.msopresetcamera.msocameraobliqueleft"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Has0Params must be true. Otherwise the action reports it cannot handle the access
			' and Execute is not meant to be reached.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Gives 43. ObliqueLeft and ObliqueRight take 43 and 44, so Left precedes Right here
			' as it does in the legacy perspective pair.
			Dim res As Result = IntegerType.Result(43)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraObliqueLeftResolver

'Identifier
'Office.MsoPresetCamera.msoCameraObliqueRight
<Export(GetType(IElementResolver))>
Public Class msoCameraObliqueRightResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' This is the standard setup: a fresh action with SingleSelect, added once to the inherited
	''' action list.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraObliqueRight"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameraobliqueright"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' TypeId delegates to the Shared Id, so the two stay equal without a second string to
			' maintain.
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 44. The assignments that follow store it and flag the accessor resolved
			' before handing back the stored result.
			Dim res As Result = IntegerType.Result(44)
			accessor.result = res
			accessor.resolved = True
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraObliqueRightResolver

'Identifier
'Office.MsoPresetCamera.msoCameraObliqueTopLeft
<Export(GetType(IElementResolver))>
Public Class msoCameraObliqueTopLeftResolver
	Inherits AbstractOfficeResolver

#Region "Metadata"

	''' <summary>
	''' Registers the zero-argument action for msoCameraObliqueTopLeft, the last resolver in this
	''' set.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As action_noparam = New action_noparam(ResolverActionAttributes.SingleSelect)
		_actions.Add(_action_noparam)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoCameraObliqueTopLeft"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeMsoPresetCameraType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msopresetcamera.msocameraobliquetopleft"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property

#End Region 'Metadata

#Region "Actions"

	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeMsoPresetCameraType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' As in every class here, a bare reference passes and any argument list fails this
			' check.
			If accessor.Has0Params Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			' Returns 40, the lowest value among the oblique resolvers in this set, which
			' otherwise yield 43 to 47.
			Dim res As Result = IntegerType.Result(40)
			accessor.result = res
			accessor.resolved = True
			' The stored result is returned, so a caller using either the return value or the
			' accessor sees the same 40.
			Return accessor.result
		End Function

	End Class 'action_noparam

#End Region 'Actions

End Class 'msoCameraObliqueTopLeftResolver
