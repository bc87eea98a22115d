' Reads the DropType of a callout-format object and wraps it in the office drop-type result type,
' so the value keeps its enumeration identity rather than becoming a plain number. MEF discovers
' the resolver through its IElementResolver export. It has a single argument-free action that runs
' only when the previous step produced a callout-format object. As with Drop, there is no setting
' branch, so every call reads the current value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports excel_msocalloutdroptype = cyrevan.script.office.OfficeMsoCalloutDropTypeType

<Export(GetType(IElementResolver))>
Public Class DropTypeResolver
	Inherits AbstractExcelResolver
	Protected Overrides Sub InitializeMetadata()
		Dim act_droptype As New action_calloutformat_droptype(ResolverActionAttributes.Nothing)
		_actions.Add(act_droptype)
        
	End Sub
	Public Class action_calloutformat_droptype
		Inherits ElementResolverAction
        Public Sub New(attributes as ResolverActionAttributes)
		' The result id given to the base constructor must stay equal to ResultTypeIds.
		MyBase.New("calloutformat",attributes, ExcelCalloutFormatType.Id, excel_msocalloutdroptype.Id)
		End Sub
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			' A previous result of any other type makes this action decline.
			If accessor.prev.result.TypeId = ExcelCalloutFormatType.Id Then Return True
			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim subject = accessor.prev.result.Obj

			Dim result = subject.DropType
			' The wrapper comes from the aliased office type, not from DoubleType as in Drop.
			accessor.result = excel_msocalloutdroptype.Result(result)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DropType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelCalloutFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return excel_msocalloutdroptype.Id
        End Get
    End Property
	''' <summary>
	''' Shared id, returned by TypeId.
	''' </summary>
	Public shared ReadOnly Property Id() As String
		Get
			Return "excel.droptype"
		End Get
    End Property
	Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
	Public Overrides ReadOnly Property ImageKeys As String
	Get
	Return "droptype"
	End Get
	End Property

End Class
