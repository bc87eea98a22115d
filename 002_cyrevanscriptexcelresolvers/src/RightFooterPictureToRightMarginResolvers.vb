' Five resolvers give scripts access to the right header, the right footer, their pictures and the
' right margin of Excel page objects. MEF exports each class as an IElementResolver, and
' InitializeMetadata fills the inherited _actions list with nested action classes. Each action's
' CanHandle compares the previous result's type id with its own subject type, and Execute reads or
' writes the named property on that result's Obj. RightFooter and RightHeader register two actions
' each, so one name resolves differently for a page and for a page setup. The picture resolvers
' are read only; the text and margin actions also accept assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.context

''' <summary>
''' Gives read-only access to a page setup's RightFooterPicture, returned as an Excel graphic
''' element.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RightFooterPictureResolver 
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata() 
		Dim action_pagesetup_rightfooterpicture As New action_pagesetup_rightfooterpicture(0)
           _actions.Add(action_pagesetup_rightfooterpicture)
	End Sub

	Public Overrides ReadOnly Property Name As String
           Get
               Return "RightFooterPicture"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
			Return ExcelPageSetupType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
			Return ExcelGraphicType.Id
           End Get
       End Property

	Public Shared ReadOnly Property Id as String
		Get
			Return "excel.rightfooterpicture"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
           Get
               Return "rightfooterpicture"
           End Get
	End Property
	
	Public Class action_pagesetup_rightfooterpicture 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Passes the step label "pagesetup" with the same subject and result type ids that the
			' resolver reports in SubjectTypeIds and ResultTypeIds.
			MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelGraphicType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			' Only a page setup qualifies here. A page subject, which RightFooterResolver does
			' accept, is rejected.
			If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			' There is no isSettingValue branch, so an assignment to RightFooterPicture still just
			' reads the picture and returns it.
			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.RightFooterPicture
			accessor.result = ExcelGraphicType.Result(	o)
			accessor.resolved = True

			Return accessor.result  
		End Function
	End Class
	
End Class

''' <summary>
''' SubjectTypeIds and ResultTypeIds both list the page entry first and the page setup entry second.
''' This is the same order in which InitializeMetadata adds the two actions, so position n in each
''' list describes the nth action.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RightFooterResolver 
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata() 
		Dim action_page_rightfooter As New action_page_rightfooter(0)
           _actions.Add(action_page_rightfooter)
		' The two CanHandle checks test different type ids, so for any given previous result at
		' most one of these actions reports True.
		Dim action_pagesetup_rightfooter As New action_pagesetup_rightfooter(0)
           _actions.Add(action_pagesetup_rightfooter)
	End Sub

	Public Overrides ReadOnly Property Name As String
           Get
               Return "RightFooter"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
			' These are comma-joined id lists. For example, a page subject pairs with
			' ExcelHeaderFooterType.Id and a page setup with StringType.Id, the same pairs given
			' to the action constructors.
			Return ExcelPageType.Id + "," + ExcelPageSetupType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
			Return ExcelHeaderFooterType.Id + "," + StringType.Id
           End Get
       End Property

	Public Shared ReadOnly Property Id as String
		Get
			Return "excel.rightfooter"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
           Get
               Return "rightfooter"
           End Get
	End Property
	
	Public Class action_page_rightfooter 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("page", attributes, ExcelPageType.Id, ExcelHeaderFooterType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = ExcelPageType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			' On a page, the property is wrapped as a header/footer element rather than a string.
			' With no setter branch, an assignment through a page only reads.
			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.RightFooter
			accessor.result = ExcelHeaderFooterType.Result(	o)
			accessor.resolved = True

			Return accessor.result  
		End Function
	End Class
	
	Public Class action_pagesetup_rightfooter 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			' Testing for ExcelPageSetupType.Id keeps this action from firing on a page subject,
			' which action_page_rightfooter handles instead.
			If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			' For an assignment through a page setup, the value is read as StrVal, passed through
			' ScriptUtils.UndoubleQuotes and assigned. The accessor result stays the page setup,
			' so later steps act on it again.
			If accessor.isSettingValue then
			Dim  	v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
			Dim 	subj = accessor.prev.result.Obj
			subj.RightFooter = v 			
			accessor.result = accessor.prev.result
			accessor.resolved = True   
			Else

			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.RightFooter
			' On the read path the footer text is returned wrapped by StringType.Result, matching
			' the second entry of ResultTypeIds.
			accessor.result = StringType.Result(	o)
			accessor.resolved = True
			End IF

			Return accessor.result  
		End Function
	End Class
	
End Class

''' <summary>
''' Mirrors RightFooterPictureResolver for RightHeaderPicture: a page setup subject only, a graphic
''' result, and no assignment branch.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RightHeaderPictureResolver 
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata() 
		Dim action_pagesetup_rightheaderpicture As New action_pagesetup_rightheaderpicture(0)
           _actions.Add(action_pagesetup_rightheaderpicture)
	End Sub

	Public Overrides ReadOnly Property Name As String
           Get
               Return "RightHeaderPicture"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
			Return ExcelPageSetupType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
			Return ExcelGraphicType.Id
           End Get
       End Property

	Public Shared ReadOnly Property Id as String
		Get
			Return "excel.rightheaderpicture"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
           Get
               Return "rightheaderpicture"
           End Get
	End Property
	
	Public Class action_pagesetup_rightheaderpicture 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ExcelGraphicType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			' As with the footer picture, a page subject returns False here.
			If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.RightHeaderPicture
			accessor.result = ExcelGraphicType.Result(	o)
			accessor.resolved = True

			Return accessor.result  
		End Function
	End Class
	
End Class

''' <summary>
''' Uses the same two-action layout as RightFooterResolver. A page maps to a header/footer element,
''' and a page setup maps to a string.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RightHeaderResolver 
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata() 
		Dim action_page_rightheader As New action_page_rightheader(0)
           _actions.Add(action_page_rightheader)
		Dim action_pagesetup_rightheader As New action_pagesetup_rightheader(0)
           _actions.Add(action_pagesetup_rightheader)
	End Sub

	Public Overrides ReadOnly Property Name As String
           Get
               Return "RightHeader"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
			Return ExcelPageType.Id + "," + ExcelPageSetupType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
			Return ExcelHeaderFooterType.Id + "," + StringType.Id
           End Get
       End Property

	Public Shared ReadOnly Property Id as String
		Get
			Return "excel.rightheader"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
           Get
               Return "rightheader"
           End Get
	End Property
	
	Public Class action_page_rightheader 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("page", attributes, ExcelPageType.Id, ExcelHeaderFooterType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = ExcelPageType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			' Reads the page's RightHeader as a header/footer element. With no isSettingValue
			' branch, assignment through a page is not applied.
			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.RightHeader
			accessor.result = ExcelHeaderFooterType.Result(	o)
			accessor.resolved = True

			Return accessor.result  
		End Function
	End Class
	
	Public Class action_pagesetup_rightheader 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, StringType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			' Only a page setup passes, so this action and action_page_rightheader never both
			' claim the same previous result.
			If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			' Assignment mirrors RightFooter: StrVal goes through ScriptUtils.UndoubleQuotes, then
			' the page setup is passed on as the result.
			If accessor.isSettingValue then
			Dim  	v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
			Dim 	subj = accessor.prev.result.Obj
			subj.RightHeader = v 			
			accessor.result = accessor.prev.result
			accessor.resolved = True   
			Else

			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.RightHeader
			accessor.result = StringType.Result(	o)
			accessor.resolved = True
			End IF

			Return accessor.result  
		End Function
	End Class
	
End Class

''' <summary>
''' Reads and writes a page setup's RightMargin as a double. It is the only single-action resolver
''' in this file that accepts assignment.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class RightMarginResolver 
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata() 
		Dim action_pagesetup_rightmargin As New action_pagesetup_rightmargin(0)
           _actions.Add(action_pagesetup_rightmargin)
	End Sub

	Public Overrides ReadOnly Property Name As String
           Get
               Return "RightMargin"
           End Get
       End Property

       Public Overrides ReadOnly Property SubjectTypeIds As String
           Get
			Return ExcelPageSetupType.Id
           End Get
       End Property

       Public Overrides ReadOnly Property ResultTypeIds As String
           Get
			Return DoubleType.Id
           End Get
       End Property

	Public Shared ReadOnly Property Id as String
		Get
			Return "excel.rightmargin"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
           Get
               Return "rightmargin"
           End Get
	End Property
	
	Public Class action_pagesetup_rightmargin 
		Inherits ElementResolverAction
	
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, DoubleType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, 
										scope As Scope, 
										context As ElementContext, 
										accessor As ElementAccessor) As Boolean

			If accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
				Return True
			End If

			Return False
		End Function

		Public Overrides Function Execute(resolver As IElementResolver, 
									scope As Scope, 
									context As ElementContext, 
									accessor As ElementAccessor) As Object               

			If accessor.isSettingValue then
			' Unlike the text setters, the value is taken as DoubleVal with no quote handling. For
			' example, a DoubleVal of 0.75 is assigned to RightMargin as 0.75, and the page setup
			' is returned so the chain continues on it.
			Dim  	v = accessor.value.DoubleVal
			Dim 	subj = accessor.prev.result.Obj
			subj.RightMargin = v 			
			accessor.result = accessor.prev.result
			accessor.resolved = True   
			Else

			Dim 	subj = accessor.prev.result.Obj
			Dim  	o = 	subj.RightMargin
			' On the read path the margin is wrapped with DoubleType.Result, matching the
			' DoubleType.Id that ResultTypeIds reports.
			accessor.result = DoubleType.Result(	o)
			accessor.resolved = True
			End IF

			Return accessor.result  
		End Function
	End Class
	
End Class
