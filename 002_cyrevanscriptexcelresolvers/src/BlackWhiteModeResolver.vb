' Exposes the BlackWhiteMode property of Excel shapes and shape ranges to the script engine for
' both reading and writing. InitializeMetadata registers one action per subject type. During
' evaluation, each action's CanHandle checks the type id of the previous element in the accessor
' chain, and Execute reads or writes BlackWhiteMode on that element's object through late binding.
' A read wraps the raw value with OfficeMsoBlackWhiteModeType.Result. A write keeps the previous
' result in place, so the chain still points at the same shape or range.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF export lets a composition container discover this class as an IElementResolver, and the
''' empty public constructor is the one it can call.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BlackWhiteModeResolver : Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	
	Protected Overrides Sub InitializeMetadata()
		' Both actions use ResolverActionAttributes.None, one for each subject id listed in
		' SubjectTypeIds, so every subject type the resolver claims has a matching action.
		Dim action_shape_blackwhitemode As New action_shape_blackwhitemode(ResolverActionAttributes.None)
		_actions.Add(action_shape_blackwhitemode)
		
		Dim action_shaperange_blackwhitemode As New action_shaperange_blackwhitemode(ResolverActionAttributes.None)
		_actions.Add(action_shaperange_blackwhitemode)
		
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "BlackWhiteMode"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' The two subject ids are joined with a comma into one string, matching the two
			' actions registered in InitializeMetadata.
			Return ExcelShapeType.Id + "," +
		ExcelShapeRangeType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeMsoBlackWhiteModeType.Id
		End Get
	End Property
	
	''' <summary>
	''' Being Shared, the id can be referenced without an instance, and TypeId returns the same
	''' value.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.blackwhitemode"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	
	
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "blackwhitemode"
		End Get
	End Property
	
	Public Class action_shape_blackwhitemode : Inherits ElementResolverAction
		Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
			MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoBlackWhiteModeType.Id)
			
		End Sub
		
		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver,
		                                    scope As cyrevan.script.common.Scope,
		                                    context As cyrevan.script.common.ElementContext,
		                                    accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Matching is by exact type id of the previous result, so a shape range fails here and
			' is handled by the shaperange action instead.
			If accessor.prev.result.TypeId = ExcelShapeType.Id Then
				Return True
			End If
			return False
		End Function
		
		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver,
		                                    scope As cyrevan.script.common.Scope,
		                                    context As cyrevan.script.common.ElementContext,
		                                    accessor As cyrevan.script.common.ElementAccessor) As Object
			
			If accessor.isSettingValue Then
				' The incoming value is turned into text with CStr and passed through
				' ScriptUtils.UndoubleQuotes, and any conversion into the property's own type is
				' left to late binding at run time.
				Dim value = ScriptUtils.UndoubleQuotes( CStr(accessor.value.AnyVal))
				Dim shape = accessor.prev.result.Obj
				shape.BlackWhiteMode = value
				' The result stays the shape rather than the new mode, so evaluation continues
				' from the same object.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim shape = accessor.prev.result.Obj
				Dim v = shape.BlackWhiteMode
				' The raw value is wrapped so that later elements see it under
				' OfficeMsoBlackWhiteModeType's id, the same id this resolver declares in
				' ResultTypeIds.
				accessor.result = OfficeMsoBlackWhiteModeType.Result(v)
				accessor.resolved = True
			End If
			return accessor.result
		End Function
	End Class
	
	Public Class action_shaperange_blackwhitemode : Inherits ElementResolverAction
		Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
			MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoBlackWhiteModeType.Id)
			
		End Sub
		
		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver,
		                                    scope As cyrevan.script.common.Scope,
		                                    context As cyrevan.script.common.ElementContext,
		                                    accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' Only a previous result tagged with ExcelShapeRangeType.Id passes, which keeps this
			' action and the shape action from both claiming the same element.
			If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
				Return True
			End If
			return False
		End Function
		
		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver,
		                                    scope As cyrevan.script.common.Scope,
		                                    context As cyrevan.script.common.ElementContext,
		                                    accessor As cyrevan.script.common.ElementAccessor) As Object
			
			If accessor.isSettingValue Then
				Dim value = ScriptUtils.UndoubleQuotes( CStr(accessor.value.AnyVal))
				Dim shaperange = accessor.prev.result.Obj
				shaperange.BlackWhiteMode = value
				' As with shapes, the range itself remains the result after assignment, not the
				' value written.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim shaperange = accessor.prev.result.Obj
				Dim v = shaperange.BlackWhiteMode
				accessor.result = OfficeMsoBlackWhiteModeType.Result(v)
				accessor.resolved = True
			End If
			return accessor.result
		End Function
	End Class
	
	
End Class
