' Reads the Drop value of a callout-format object and returns it to the script as a double. MEF
' discovers the resolver through its IElementResolver export. InitializeMetadata registers one
' action that takes no arguments. Execute has only a read path: it never checks isSettingValue, so
' a step that tries to set a value still gets the current Drop value back.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DropResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act_drop As New action_calloutformat_drop(ResolverActionAttributes.Nothing)
		' No parameters are declared because Drop is read as a property without arguments.
		_actions.Add(act_drop)
        
	End Sub
	Public Class action_calloutformat_drop
		Inherits ElementResolverAction
        Public Sub New(attributes as ResolverActionAttributes)
		MyBase.New("calloutformat",attributes, ExcelCalloutFormatType.Id, DoubleType.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' The action declines unless the previous result carries the callout-format type id.
			If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject = accessor.prev.result.Obj

			Dim result = subject.Drop
			' Drop is wrapped as a double so that the result type matches DoubleType.Id in
			' ResultTypeIds.
			accessor.result = DoubleType.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Drop"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCalloutFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property
	''' <summary>
	''' TypeId returns this shared string.
	''' </summary>
	Public shared ReadOnly Property Id() As String
		Get
			Return "excel.drop"
		End Get
    End Property
	Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
	Public Overrides ReadOnly Property ImageKeys As String
	Get
	Return "drop"
	End Get
	End Property

End Class
