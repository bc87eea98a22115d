' Gives scripts read access to the Watches collection of the Excel Application object. The
' exported resolver derives from the collection base class and adds one action in
' InitializeMetadata. That action accepts a step whose previous result is an Application. Its
' Execute reads Watches from the underlying object by late binding and wraps it as the Excel
' watches type. Execute has a single path with no setting branch.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office


''' <summary>
''' MEF discovers this class through the Export attribute as one more IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class WatchesResolver
	Inherits AbstractExcelCollectionResolver

	''//---------------------------------------------------------------
	''//	 metadata support
	''//---------------------------------------------------------------
	Protected Overrides Sub InitializeMetadata()
		' The only action, mapping an Application subject to a Watches result.
		Dim action_application_watches As New action_application_watches(ResolverActionAttributes.ReadWrite)
		_actions.Add(action_application_watches)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			' Name matches the member that Execute reads from the Application object.
			Return "Watches"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' These ids mirror the pair given to the action's base constructor and must change
			' together with it.
			Return ExcelApplicationType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelWatchesType.Id
		End Get
	End Property

	''//---------------------------------------------------------------
	''//	 Resolver parts
	''//---------------------------------------------------------------
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.watches"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			' The instance TypeId simply returns the shared Id, keeping both in agreement.
			Return WatchesResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "watches"
		End Get
	End Property


	''//---------------------------------------------------------------
	''//	 Actions
	''//---------------------------------------------------------------
	Public Class action_application_watches
		Inherits ElementResolverAction

		''//---------------------------------------------------------------
		''//	 constructions
		''//---------------------------------------------------------------
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' The subject id here is the same one CanHandle checks for.
			MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelWatchesType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
			ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

			' Any result whose type id is the Application id qualifies; nothing else about the
			' step is inspected.
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True

			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver,
				ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

			' accessor.prev holds the Application result that CanHandle accepted, and its Obj is
			' the object read from.
			Dim obj As Object = accessor.prev.result.Obj
			' This is a late-bound read, so the member is resolved at run time on the COM object.
			Dim res As Object = obj.Watches

			' Wrapping with the watches type lets the next step in the chain match on
			' ExcelWatchesType.Id.
			accessor.result = ExcelWatchesType.Result(res)
			' The accessor both stores the result and is marked resolved before the same result is
			' returned.
			accessor.resolved = True

			Return accessor.result
		End Function

	End Class

End Class
