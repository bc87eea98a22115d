' Gives scripts access to a query table's EnableEditing flag, both to read it as a Boolean and to
' assign a new value. The MEF-exported resolver names itself, declares the query table subject
' type and the Boolean result type, and registers its single action during InitializeMetadata.
' That action's CanHandle requires the prior element to be a query table. Execute then branches on
' whether the accessor is setting a value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolve EnableEditing for Querytable
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnableEditingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_querytable_enableediting(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EnableEditing"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enableediting"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return EnableEditingResolver.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enableediting"
		End Get
	End Property

	Public Class action_querytable_enableediting
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Mirrors the resolver's metadata: a query table comes in and a Boolean goes out.
			MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' On the setting path, the script value becomes a String before it is written to
				' the late-bound query table.
				Dim newEditing As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim querytable As Object = accessor.prev.result.Obj
				querytable.EnableEditing = newEditing
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim querytable As Object = accessor.prev.result.Obj
				Dim enableEditing As Object = querytable.EnableEditing
				' On the reading path, whatever the property returns is wrapped as a Boolean
				' result, and resolved marks the element as done.
				accessor.result = BooleanType.Result(enableEditing)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
