' Lifts Excel objects reached in a script path up to the Excel application that owns them. Each of
' the nested actions here checks the type id left by the previous path step. On a match, it reads
' that object's Application property and stores the value back on the same accessor. Data moves
' one way, from accessor.prev.result.Obj into accessor.result, and the resolved flag is raised
' only after the result is written. Execute does not repeat the type check, so CanHandle has to
' approve the step first. Most actions tag the value as ExcelApplicationType so later steps can
' use application members, but the textframe2 and threedformat actions tag it as ObjectType.
Imports System.ComponentModel.Composition
Imports UIACore
Imports cyrevan.script.common

Partial Public Class ApplicationResolver
	Inherits AbstractExcelResolver

	Partial Public Class action_textframe2_application
		Inherits ElementResolverAction

		''' <summary>
		''' Decides only from the type id the previous path step produced. The resolver, scope and
		''' context arguments are not read, so the same id always gives the same answer.
		''' accessor.prev and its result must both be set, or reading TypeId throws.
		''' </summary>
		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only a text frame result is accepted. Every other id, including those of the other
			' Excel types below, falls through to False, so each id is claimed by the one action
			' written for it.
			If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Returns the owning application of the text frame from the previous step. It wraps the
		''' value as a generic object result rather than as an Excel application result.
		''' </summary>
		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			' Obj is the raw object carried by the previous result. Nothing here tests it for
			' Nothing, so a missing object fails on the property read that follows.
			Dim obj = accessor.prev.result.Obj
			' If this property read throws, the accessor stays unresolved, because the two
			' assignments below never run.
			Dim val = obj.Application
			' ObjectType.Result tags the value with the generic object type id, so later path
			' steps see an ObjectType result and not ExcelApplicationType.
			accessor.result = ObjectType.Result(val)
			' Setting resolved only after the result is stored keeps both fields in step for
			' whatever reads the accessor next.
			accessor.resolved = True
			' Hands back the same instance now held in accessor.result, so the caller and the
			' accessor share one value.
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Handles the application step for a 3-D format object and, like the text frame action, tags
	''' the result as a generic object.
	''' </summary>
	Public Class action_threedformat_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' Pairs the path name with the input id that CanHandle tests and the output id
			' ObjectType.Id. That output id agrees with the ObjectType.Result wrapper in Execute,
			' so changing one side means changing the other.
			MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, ObjectType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Accepts only ExcelThreeDFormatType results. Any other id returns False and is left
			' to the action that registered for it.
			If accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			' Takes the wrapped object from the previous step; only its Application member is
			' read.
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			' Tagged as ObjectType, not ExcelApplicationType, matching the output id given to the
			' base constructor.
			accessor.result = ObjectType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' First of the actions that tag the application as ExcelApplicationType, so the next path step
	''' can be matched by actions that expect an Excel application.
	''' </summary>
	Public Class action_ticklabels_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			' The fourth argument, ExcelApplicationType.Id, agrees with the wrapper used in
			' Execute. The third argument is the same id CanHandle checks.
			MyBase.New("ticklabels", attributes, ExcelTickLabelsType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' A tick labels result returns True; any other type id returns False.
			If accessor.prev.result.TypeId = ExcelTickLabelsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' The property is read by name on the wrapped object. An object without it throws
			' here, before the accessor is touched.
			Dim val = obj.Application
			' ExcelApplicationType.Result gives the value the Excel application type id that
			' downstream actions match on.
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Resolves the application of a top-10 object, following the same read-wrap-flag sequence as
	''' the other actions.
	''' </summary>
	Public Class action_top10_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only ExcelTop10Type passes. Other Excel types are rejected even though their Execute
			' bodies are identical.
			If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			' Result is stored first and resolved raised next, the order every Execute here keeps.
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a tree view control object.
	''' </summary>
	Public Class action_treeviewcontrol_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("treeviewcontrol", attributes, ExcelTreeviewControlType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Accepts ExcelTreeviewControlType only; the decision depends on no other argument.
			If accessor.prev.result.TypeId = ExcelTreeviewControlType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' A failure while reading the property leaves result and resolved as they were.
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a single trendline.
	''' </summary>
	Public Class action_trendline_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' A trendline result passes. A trendlines collection result has its own id and is
			' handled by the next action, not this one.
			If accessor.prev.result.TypeId = ExcelTrendlineType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			' Wrapped as an Excel application so the path can continue with application members.
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for the trendlines collection, kept apart from the single trendline action
	''' by its type id.
	''' </summary>
	Public Class action_trendlines_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("trendlines", attributes, ExcelTrendlinesType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only the collection id ExcelTrendlinesType matches here.
			If accessor.prev.result.TypeId = ExcelTrendlinesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a unique values object.
	''' </summary>
	Public Class action_uniquevalues_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Accepts ExcelUniqueValuesType; everything else returns False.
			If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' Reads the owner from whatever object the previous result carries, with no cast or
			' type test on Obj itself.
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for up bars.
	''' </summary>
	Public Class action_upbars_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("upbars", attributes, ExcelUpBarsType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' ExcelUpBarsType is the only accepted id.
			If accessor.prev.result.TypeId = ExcelUpBarsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			' The value is tagged, not converted; the wrapped result still holds the object the
			' property returned.
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a used objects collection.
	''' </summary>
	Public Class action_usedobjects_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("usedobjects", attributes, ExcelUsedObjectsType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Matches ExcelUsedObjectsType only.
			If accessor.prev.result.TypeId = ExcelUsedObjectsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			' Same wrap and flag order as the other actions, so callers can treat all of them
			' alike.
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a validation object.
	''' </summary>
	Public Class action_validation_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("validation", attributes, ExcelValidationType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only ExcelValidationType passes this check.
			If accessor.prev.result.TypeId = ExcelValidationType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			' The result is stored on the accessor as well as returned.
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a single vertical page break.
	''' </summary>
	Public Class action_vpagebreak_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("vpagebreak", attributes, ExcelVPageBreakType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Accepts ExcelVPageBreakType. The plural collection id is claimed by the following
			' action.
			If accessor.prev.result.TypeId = ExcelVPageBreakType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for the vertical page breaks collection.
	''' </summary>
	Public Class action_vpagebreaks_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("vpagebreaks", attributes, ExcelVPageBreaksType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only the collection id matches. A single page break result returns False here.
			If accessor.prev.result.TypeId = ExcelVPageBreaksType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for chart walls.
	''' </summary>
	Public Class action_walls_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("walls", attributes, ExcelWallsType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' For example, a path ending at a walls object leaves prev.result.TypeId equal to
			' ExcelWallsType.Id, so this returns True. A window result instead returns False here
			' and is taken by action_window_application.
			If accessor.prev.result.TypeId = ExcelWallsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a single watch.
	''' </summary>
	Public Class action_watch_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("watch", attributes, ExcelWatchType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Accepts ExcelWatchType; the watches collection has a separate id and action.
			If accessor.prev.result.TypeId = ExcelWatchType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for the watches collection.
	''' </summary>
	Public Class action_watches_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("watches", attributes, ExcelWatchesType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only ExcelWatchesType passes.
			If accessor.prev.result.TypeId = ExcelWatchesType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a web options object.
	''' </summary>
	Public Class action_weboptions_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("weboptions", attributes, ExcelWebOptionsType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Matches ExcelWebOptionsType and nothing else.
			If accessor.prev.result.TypeId = ExcelWebOptionsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a single window.
	''' </summary>
	Public Class action_window_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("window", attributes, ExcelWindowType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only ExcelWindowType is accepted; the windows collection is handled by the next
			' action.
			If accessor.prev.result.TypeId = ExcelWindowType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for the windows collection.
	''' </summary>
	Public Class action_windows_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("windows", attributes, ExcelWindowsType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Accepts ExcelWindowsType only.
			If accessor.prev.result.TypeId = ExcelWindowsType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a workbook.
	''' </summary>
	Public Class action_workbook_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only a workbook result passes; a workbooks collection result is rejected here.
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			' As with every action here, the whole value comes from one property read on the
			' previous object.
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for a workbook connection.
	''' </summary>
	Public Class action_workbookconnection_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Matches ExcelWorkbookConnectionType only.
			If accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	''' <summary>
	''' Application step for the workbooks collection.
	''' </summary>
	Public Class action_workbooks_application
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, ExcelApplicationType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Accepts ExcelWorkbooksType; a single workbook result returns False here.
			If accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim val = obj.Application
			accessor.result = ExcelApplicationType.Result(val)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

	Partial Public Class action_worksheet_application
		Inherits ElementResolverAction

		''' <summary>
		''' Registers the worksheet input id with ExcelApplicationType.Id as the output id, the same
		''' pairing used by the other application actions that tag their result as an Excel
		''' application.
		''' </summary>
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelApplicationType.Id)
		End Sub
	End Class
End Class
