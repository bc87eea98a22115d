' Resolves the Enabled property for six kinds of Excel objects: AutoRecover, control formats,
' multithreaded calculation, a single OLE object, the OLE objects collection and smart tag
' recognizers. The MEF-exported resolver registers one nested action per subject kind in
' InitializeMetadata. It lists the same six type ids, comma-separated, in SubjectTypeIds. Each
' action's CanHandle compares the previous result's type id with that action's own subject id. Its
' Execute then reads or writes Enabled on the late-bound object, returning the subject after a set
' and a Boolean result after a get.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolve enabled property
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EnabledResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' There are six actions, one per subject type, and the list order matches the order of ids
        ' in SubjectTypeIds.
        _actions.Add(New action_autorecover_enabled(ResolverActionAttributes.None))
        _actions.Add(New action_controlformat_enabled(ResolverActionAttributes.None))
        _actions.Add(New action_multithreadedcalculation_enabled(ResolverActionAttributes.None))
        _actions.Add(New action_oleobject_enabled(ResolverActionAttributes.None))
        _actions.Add(New action_oleobjects_enabled(ResolverActionAttributes.None))
        _actions.Add(New action_smarttagrecognizer_enabled(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Enabled"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The ids are joined with commas and no spaces, so six ids become one string with five
            ' commas; adding an action means adding its id here as well.
            Return _
                ExcelAutoRecoverType.Id & "," & _
                ExcelControlFormatType.Id & "," & _
                ExcelMultiThreadedCalculationType.Id & "," & _
                ExcelOLEObjectType.Id & "," & _
                ExcelOLEObjectsType.Id & "," & _
                ExcelSmartTagRecognizerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' One result type serves all six actions, since each passes BooleanType.Id as its
            ' result id.
            Return BooleanType.Id
        End Get
    End Property

	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.enabled"
		End Get
	End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return EnabledResolver.Id
        End Get
    End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "enabled"
		End Get
	End Property

	Public Class action_autorecover_enabled
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Registers under the name autorecover, with the AutoRecover type as subject and
			' Boolean as result.
			MyBase.New("autorecover", attributes, ExcelAutoRecoverType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' The check depends on accessor.prev being set; a Nothing previous element would raise
			' a NullReferenceException here.
			If accessor.prev.result.TypeId = ExcelAutoRecoverType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				' The Boolean value passes through UndoubleQuotes and is kept as a String before
				' it is assigned to the late-bound AutoRecover object.
				Dim newEnabled As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim autorecover As Object = accessor.prev.result.Obj
				autorecover.Enabled = newEnabled
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim xlAutoRecover As Object = accessor.prev.result.Obj
				Dim enabled As Object = xlAutoRecover.Enabled
				' The Enabled value read back is wrapped by BooleanType.Result as it is.
				accessor.result = BooleanType.Result(enabled)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Public Class action_controlformat_enabled
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Only a control format subject is accepted; any other falls through to False.
			If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newEnabled As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim controlformat As Object = accessor.prev.result.Obj
				' Late binding resolves Enabled at run time on whatever object the previous
				' element holds.
				controlformat.Enabled = newEnabled
				' The control format itself becomes the result, so the set does not yield the new
				' flag.
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim xlControlFormat As Object = accessor.prev.result.Obj
				Dim enabled As Object = xlControlFormat.Enabled
				accessor.result = BooleanType.Result(enabled)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Public Class action_multithreadedcalculation_enabled
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("multithreadedcalculation", attributes, ExcelMultiThreadedCalculationType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Compares against the multithreaded calculation type id, which is the same id passed
			' to the base constructor.
			If accessor.prev.result.TypeId = ExcelMultiThreadedCalculationType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newEnabled As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim multithreadedcalculation As Object = accessor.prev.result.Obj
				' The value is assigned through late binding, so the property is looked up on the
				' object only when this line runs.
				multithreadedcalculation.Enabled = newEnabled
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim xlMultiThreadedCalculation As Object = accessor.prev.result.Obj
				Dim enabled As Object = xlMultiThreadedCalculation.Enabled
				' Both branches end with resolved set to True before Execute returns the
				' accessor's result.
				accessor.result = BooleanType.Result(enabled)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Public Class action_oleobject_enabled
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' This is the singular OLE object subject; the plural collection has its own action
			' below.
			MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' Matches only the singular OLE object type id taken from the previous result.
			If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newEnabled As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim oleobject As Object = accessor.prev.result.Obj
				' The String from UndoubleQuotes is handed to the late-bound OLE object's Enabled
				' property.
				oleobject.Enabled = newEnabled
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim xlOLEObject As Object = accessor.prev.result.Obj
				Dim enabled As Object = xlOLEObject.Enabled
				accessor.result = BooleanType.Result(enabled)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Public Class action_oleobjects_enabled
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Uses ExcelOLEObjectsType rather than ExcelOLEObjectType, so the two OLE actions are
			' told apart by the previous result's type id.
			MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newEnabled As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim oleobjects As Object = accessor.prev.result.Obj
				' The assignment targets the collection object as a whole; no loop over its
				' members happens here.
				oleobjects.Enabled = newEnabled
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim xlOLEObjects As Object = accessor.prev.result.Obj
				Dim enabled As Object = xlOLEObjects.Enabled
				accessor.result = BooleanType.Result(enabled)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class

	Public Class action_smarttagrecognizer_enabled
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' This is the last registered action: a smart tag recognizer comes in and a Boolean
			' goes out.
			MyBase.New("smarttagrecognizer", attributes, ExcelSmartTagRecognizerType.Id, BooleanType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			' As in the other actions, a type id mismatch returns False and leaves the accessor
			' untouched.
			If accessor.prev.result.TypeId = ExcelSmartTagRecognizerType.Id Then
				Return True
			Else
				Return False
			End If
		End Function

		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			If accessor.isSettingValue Then
				Dim newEnabled As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
				Dim smarttagrecognizer As Object = accessor.prev.result.Obj
				' The smart tag recognizer is late-bound, so the Enabled property is found only at
				' run time.
				smarttagrecognizer.Enabled = newEnabled
				accessor.result = accessor.prev.result
				accessor.resolved = True
			Else
				Dim xlSmartTagRecognizer As Object = accessor.prev.result.Obj
				Dim enabled As Object = xlSmartTagRecognizer.Enabled
				' The read value goes to BooleanType.Result, and the same accessor.result is
				' returned below.
				accessor.result = BooleanType.Result(enabled)
				accessor.resolved = True
			End If
			Return accessor.result
		End Function
	End Class
End Class
