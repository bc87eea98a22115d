Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common

''' <summary>
'''  Represents the Microsoft Office msoLinkedPicture object in the script object model.
''' </summary>
<ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
  Public Class msoLinkedPictureResolver
	Inherits AbstractOfficeResolver

	''' <summary>
	''' Exported through MEF. It answers the msoLinkedPicture member of an MsoShapeType object with
	''' a fixed integer.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()

		Dim actionPi As New action_noparam(128)
		_actions.Add(actionPi)
		
	End Sub

	'[1] Invariant name of the resolver/type defined by this instance.
	Public Overrides ReadOnly Property Name As String
		Get
			Return "msoLinkedPicture"
		End Get
	End Property

	'[2] One or more invariant type names separated by a vertical line '|' (such as the one returned by Name
	'property) describing exhaustively the type names which this resolver considers result types or invalid for
	'its actions.
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property

	'[3] One or more invariant type names separated by a vertical line '|' (such as the one returned by Name
	'property) describing exhaustively the type names which this resolver works on. "All" fro all types.
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Only the MsoShapeType object offers this member.
			Return OfficeMsoShapeTypeType.Id
		End Get
	End Property
	Public Shared ReadOnly Property Id As String
		Get
			' Lower-case member name under the parent's id, kept distinct from msopicture.
			Return "office.msoshapetype.msolinkedpicture"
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
			Return "constant"
		End Get
	End Property

	'<action_noparam>
	Public Class action_noparam
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' Keep these ids equal to SubjectTypeIds and ResultTypeIds.
			MyBase.New("noparam", attributes, OfficeMsoShapeTypeType.Id, IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
			' Accepts only access without arguments.
			If accessor.Has0Params = True Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As common.IElementResolver, scope As Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
			' Returns the fixed integer 11 on every call.
			Dim result = IntegerType.Result(11)
			accessor.result = result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	'</action_noparam>

End Class
