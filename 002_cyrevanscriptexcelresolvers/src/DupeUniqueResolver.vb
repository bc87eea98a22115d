' Gets or sets DupeUnique on a unique-values object. One action handles both directions and
' chooses by accessor.isSettingValue. When setting, the script value is read as a string, its
' quotes are removed and it is assigned to the subject. The step's result is then left as the
' previous result, which keeps the same object as the result of the step. When reading, the
' current value is wrapped in the duplicate/unique type. MEF discovers the resolver through its
' IElementResolver export.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DupeUniqueResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act_dupeunique As New action_uniquevalues_dupeunique(ResolverActionAttributes.Nothing)
		' No parameters are declared; on the setting path the value comes from accessor.value
		' instead.
		_actions.Add(act_dupeunique)
        
	End Sub
	Public Class action_uniquevalues_dupeunique
		Inherits ElementResolverAction
        Public Sub New(attributes as ResolverActionAttributes)
		MyBase.New("uniquevalues",attributes, ExcelUniqueValuesType.Id, ExcelXlDupeUniqueType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' Both reading and writing require the previous result to carry the unique-values type
			' id.
			If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			If accessor.isSettingValue = True Then
				' Declaring value as String converts AnyVal to a string before UndoubleQuotes
				' processes it.
				Dim value As String = accessor.value.AnyVal
				value = ScriptUtils.UndoubleQuotes(value)

				Dim subject = accessor.prev.result.Obj

				' The subject receives the unquoted string; this code does no conversion to an
				' enumeration value.
				subject.DupeUnique = value

				' Reusing the previous result means the step after an assignment works on the
				' unique-values object, not on the assigned value.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim subject = accessor.prev.result.Obj

				Dim result = subject.DupeUnique
				' On reads the result carries the duplicate/unique type id, which matches
				' ResultTypeIds.
				accessor.result = ExcelXlDupeUniqueType.Result(result)
				accessor.resolved = True
			End If

			Return accessor.result
		End Function
	End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DupeUnique"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelUniqueValuesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlDupeUniqueType.Id
        End Get
    End Property
	Public shared ReadOnly Property Id() As String
		Get
			Return "excel.dupeunique"
		End Get
    End Property
	Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
	Public Overrides ReadOnly Property ImageKeys As String
	Get
	Return "dupeunique"
	End Get
	End Property

End Class
