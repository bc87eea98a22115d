' Exposes OptimizeCache of an Excel pivot cache to the script engine as a boolean property that
' can be read and assigned. InitializeMetadata registers one nested action, and CanHandle accepts
' it only when the previous element's result is a pivot cache. Execute then either writes the
' incoming value to the object or reads it back and wraps it as a boolean.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class OptimizeCacheResolver
    Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_pivotcache_optimizecache As New action_pivotcache_optimizecache(Nothing)
		_actions.Add(action_pivotcache_optimizecache)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "OptimizeCache"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelPivotCacheType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.optimizecache"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "optimizecache"
		End Get
	End Property


	Class action_pivotcache_optimizecache
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("pivotcache", attributes, ExcelPivotCacheType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If (accessor.prev.result.TypeId = ExcelPivotCacheType.Id) Then
				Return True
			End If
			Return False
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			' A write takes BooleanVal, passes it through UndoubleQuotes and assigns it. The
			' accessor result then stays the pivot cache result, so later steps in the chain act
			' on the same cache rather than on the assigned value.
			If accessor.isSettingValue Then
				Dim propValueStr = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim obj = accessor.prev.result.Obj
				obj.OptimizeCache = propValueStr
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim obj = accessor.prev.result.Obj
				Dim result = obj.OptimizeCache
				' A read wraps whatever OptimizeCache returns as a BooleanType result and marks
				' the accessor resolved.
				accessor.result = BooleanType.Result(result)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

End Class
