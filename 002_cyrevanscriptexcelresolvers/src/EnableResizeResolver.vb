' Exposes the EnableResize property of an Excel window to scripts as a Boolean element through a
' single action. The resolver supplies the element's name, id and type ids and registers the
' action. The action applies only when the preceding step's result is a window. It then reads or
' writes the property on that window's object through late binding.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EnableResizeResolver
    Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
        
        Dim action_window_enableresize As New action_window_enableresize(0)
        _actions.Add(action_window_enableresize)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "EnableResize"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWindowType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return BooleanType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enableresize"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enableresize"
		End Get
	End Property
    
    ''' <summary>
    ''' Chooses itself by comparing the window type id with accessor.prev.result; on a set it
    ''' returns the window rather than the new value, so further steps stay on the same window.
    ''' </summary>
    Public Class action_window_enableresize
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelWindowType.Id
            Return canHandle__1
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' The script value is read as BooleanVal and passed through
                ' ScriptUtils.UndoubleQuotes; the late-bound assignment below does any conversion
                ' at run time and fails there if the member is missing.
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.EnableResize = valueStr
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.EnableResize
                ' Wrapped as a Boolean result so the output carries BooleanType.Id, the type
                ' declared in ResultTypeIds.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
