' Lets scripts read and set the Blur value of an Excel shadow format. A single action registered
' in InitializeMetadata accepts a previous result whose type id is ExcelShadowFormatType.Id and
' accesses Blur on its object through late binding. Reads come back wrapped as DoubleType results,
' and writes take the incoming DoubleVal and keep the shadow format as the current result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF export makes this class discoverable as an IElementResolver, created through its empty
''' public constructor.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BlurResolver : Inherits AbstractExcelResolver
	Public Sub New()
	End Sub
	
	Protected Overrides Sub InitializeMetadata()
		Dim action As New action_shadowformat_blur(ResolverActionAttributes.None)
		_actions.Add(action)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "Blur"
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelShadowFormatType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return DoubleType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.blur"
		End Get
	End Property
	
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "blur"
		End Get
	End Property
	
	Public Class action_shadowformat_blur : Inherits ElementResolverAction
		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, DoubleType.Id)
		
		End Sub
		
		Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver,
		                                    scope As cyrevan.script.common.Scope,
		                                    context As cyrevan.script.common.ElementContext,
		                                    accessor As cyrevan.script.common.ElementAccessor) As Boolean
			' The previous element must carry exactly the shadow format type id, and any other
			' type is refused.
			If accessor.prev.result.TypeId = ExcelShadowFormatType.Id Then
				Return True
			End If
			return False
		End Function
		
		Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver,
		                                    scope As cyrevan.script.common.Scope,
		                                    context As cyrevan.script.common.ElementContext,
		                                    accessor As cyrevan.script.common.ElementAccessor) As Object
			
			If accessor.isSettingValue Then
				' The value is read as a double, and the late-bound Blur property receives it as such.
				Dim value = accessor.value.DoubleVal
				Dim shadowformat = accessor.prev.result.Obj
				shadowformat.Blur = value
				' Returning the previous result keeps the chain on the shadow format, so further
				' elements can follow the assignment.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim shadowformat = accessor.prev.result.Obj
				Dim v = shadowformat.Blur
				' The read value is tagged with DoubleType's id, matching ResultTypeIds.
				accessor.result = DoubleType.Result(v)
				accessor.resolved = True
			End If
			return accessor.result
		End Function
	End Class
	
End Class
