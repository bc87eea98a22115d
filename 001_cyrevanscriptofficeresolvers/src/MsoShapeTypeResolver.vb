Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
'''  Represents the Microsoft Office MsoShapeType object in the script object model.
''' </summary>
<ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
  Public Class MsoShapeTypeResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' Exported through MEF as an IElementResolver. It turns an Office object into the MsoShapeType
	''' container whose members are the constant resolvers in the other files.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()

		' This resolver passes 0 as the action attributes, while every constant resolver passes
		' 128.
		Dim actionPi As New action_noparam(0)
		_actions.Add(actionPi)
		
	End Sub

	'[1] Invariant name of the resolver/type defined by this instance.
	Public Overrides ReadOnly Property Name As String
		Get
			Return "MsoShapeType"
		End Get
	End Property

	'[2] One or more invariant type names separated by a vertical line '|' (such as the one returned by Name
	'property) describing exhaustively the type names which this resolver considers result types or invalid for
	'its actions.
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			' Every constant resolver uses this same id as its subject type, so the constants only
			' apply to what this action returns.
			Return OfficeMsoShapeTypeType.Id
		End Get
	End Property

	'[3] One or more invariant type names separated by a vertical line '|' (such as the one returned by Name
	'property) describing exhaustively the type names which this resolver works on. "All" fro all types.
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			Return "office.msoshapetype"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	'Moments after a resolver is selected from the list of available resolvers, this property determines what
	'is shown to the user. It typically is a common set of icons that are used to composite an image that is
	'shown to the user. It is objects in the palette that represent resolvers. Optional.
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "msoshapetype"
		End Get
	End Property

	'<action_noparam>
	Public Class action_noparam
		Inherits ElementResolverAction

		''' <summary>
		''' Handles reading the MsoShapeType member with no arguments.
		''' </summary>
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoShapeTypeType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
			If accessor.Has0Params = True Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As common.IElementResolver, scope As Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
			' The result carries only a type id and no value.
			Dim tReturned As New Result
			tReturned.TypeId = OfficeMsoShapeTypeType.Id
			accessor.result = tReturned
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	'</action_noparam>

End Class
