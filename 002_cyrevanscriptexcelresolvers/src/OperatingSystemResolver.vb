' Exposes the OperatingSystem value of an Excel application object to the script engine as a
' string. InitializeMetadata registers one nested action with no parameters. CanHandle accepts it
' only when the previous element produced an application result, and Execute reads OperatingSystem
' from that result's object and wraps it as a string.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class OperatingSystemResolver
    Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim action_application_operatingsystem As New action_application_operatingsystem(Nothing)
		_actions.Add(action_application_operatingsystem)
	End Sub

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "OperatingSystem"
		End Get
	End Property
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelApplicationType.Id
		End Get
	End Property
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return StringType.Id
		End Get
	End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.operatingsystem"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "operatingsystem"
		End Get
	End Property


	Class action_application_operatingsystem
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)
		End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelApplicationType.Id) Then
                Return True
            End If
            Return False
        End Function

		''' <summary>
		''' There is no branch for assignment, so every call reads OperatingSystem, whether or not
		''' the accessor is setting a value.
		''' </summary>
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As  ElementContext, ByVal accessor As ElementAccessor) As Object
			Dim obj = accessor.prev.result.Obj
			Dim result = obj.OperatingSystem
			' The wrapped string is stored on the accessor and also returned, and resolved marks
			' the element as handled.
			accessor.result = StringType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

End Class
