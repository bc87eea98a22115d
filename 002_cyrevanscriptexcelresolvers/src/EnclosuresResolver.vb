' Exposes the Enclosures property of an Excel mailer object to scripts, typed only as a generic
' object. One action is registered. It applies when the preceding step produced a mailer, and then
' either assigns the property or reads it through late binding on that object.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EnclosuresResolver
    Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
        
        Dim action_mailer_enclosures As New action_mailer_enclosures(0)
        _actions.Add(action_mailer_enclosures)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "Enclosures"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelMailerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			' ObjectType is declared because the property value is passed on without narrower
			' typing; the read branch wraps it with ObjectType.Result to match.
			Return ObjectType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enclosures"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enclosures"
		End Get
	End Property
    
    Public Class action_mailer_enclosures
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("mailer", attributes, ExcelMailerType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelMailerType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' AnyVal is used instead of BooleanVal, so any script value, after
                ' ScriptUtils.UndoubleQuotes, goes to the late-bound setter, which accepts or
                ' rejects it at run time.
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o As Object = accessor.prev.result.Obj
                o.Enclosures = valueStr
                ' A set returns the mailer result itself, so a chained step keeps using the same
                ' mailer.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.Enclosures
                ' Reads wrap the raw value as an ObjectType result, consistent with ResultTypeIds.
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
