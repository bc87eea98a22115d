Imports cyrevan.script.common

''' <summary>
''' Lets scripts read or write the late-bound EnableSound property of an application object, and is
''' exported through MEF as an IElementResolver. The outer class supplies the resolver's name, type
''' id, image key and the subject and result type ids, and registers the action. The nested action
''' does the work on the result of the previous step, so that step must already be resolved.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EnableSoundResolver
    Inherits AbstractExcelResolver
	
	''' <summary>
	''' Registers a single action, for the application object. SubjectTypeIds lists only that type.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
        
        Dim action_application_enablesound As New action_application_enablesound(0)
        _actions.Add(action_application_enablesound)
	End Sub
	
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "EnableSound"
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
	
	''' <summary>
	''' Shared, so other code can refer to this resolver's type id without an instance; TypeId
	''' returns the same value.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enablesound"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enablesound"
		End Get
	End Property
    
    Public Class action_application_enablesound
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here match the outer resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked, in both set and get mode.
            Dim canHandle__1 = accessor.prev.result.TypeId = ExcelApplicationType.Id
            Return canHandle__1
        End Function

        ''' <summary>
        ''' A set assigns through late binding and returns the application object, not the new
        ''' value. A get returns a boolean result. A failure from the property surfaces only at run
        ''' time.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            If accessor.isSettingValue Then
                ' The value from UndoubleQuotes is assigned as is, so any conversion is left to
                ' the late-bound property.
                Dim valueStr = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim o As Object = accessor.prev.result.Obj
                o.EnableSound = valueStr
                ' Passing the previous result through lets later steps keep working on the same
                ' application object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o As Object = accessor.prev.result.Obj
                Dim value = o.EnableSound
                ' Wrapping the value gives the result the boolean type id that ResultTypeIds
                ' declares.
                accessor.result = BooleanType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
