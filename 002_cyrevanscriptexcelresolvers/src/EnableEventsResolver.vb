' Reads or sets the Excel application's EnableEvents flag on behalf of scripts, treating it as a
' Boolean element. It is exported with MEF as an IElementResolver, declares its name, its
' application subject type and its Boolean result type, and adds one action in InitializeMetadata.
' At run time, CanHandle admits the element only when the preceding result is the application
' object. Execute then writes or reads EnableEvents on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolve Application EnableEvents Property
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableEventsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_application_enableevents(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EnableEvents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enableevents"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return EnableEventsResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enableevents"
		End Get
	End Property

	Public Class action_application_enableevents
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' The subject check uses the previous element's type id, which is the same id handed
			' to the base constructor above.
			If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newEventsEnabled As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim xlApp As Object = accessor.prev.result.Obj
				' The application object is late-bound here, so a missing member surfaces only as
				' a run-time error.
				xlApp.EnableEvents = newEventsEnabled
				' Returning the application after a set keeps the expression's result the same as
				' its subject.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim xlApp As Object = accessor.prev.result.Obj
				Dim eventsEnabled As Object = xlApp.EnableEvents
				accessor.result = BooleanType.Result(eventsEnabled)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
