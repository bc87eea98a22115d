' Exposes FirstMargin on ruler-level values as a readable and writable number. One parameterless
' action is registered in InitializeMetadata. CanHandle admits only a ruler level from the
' preceding link. Execute branches on whether the accessor is assigning: it either stores the
' accessor's double in FirstMargin and passes the ruler level on, or reads FirstMargin and wraps
' it as a double.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FirstMarginResolver
	Inherits AbstractOfficeResolver

       Protected Overrides Sub InitializeMetadata()
           ' No parameters are declared, matching a plain property read or write.
           Dim action_rulerlevel2_firstmargin As New action_rulerlevel2_firstmargin(0)

           _actions.Add(action_rulerlevel2_firstmargin)
       End Sub

       #Region "FirstMarginResolver"

       Public Overrides ReadOnly Property Name As String
		Get
			Return "FirstMargin"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeRulerLevel2Type.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return DoubleType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			 Return "office.firstmargin"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			 Return Id
		End Get
	End Property

	#End Region

       Public Overrides ReadOnly Property ImageKeys() As String
           Get
               Return "firstmargin"
           End Get
       End Property

       #Region "Actions"

	Public Class action_rulerlevel2_firstmargin
	    Inherits ElementResolverAction
	    Public Sub New(attributes As ResolverActionAttributes)
	        ' The ruler-level id is the subject, and the double id is the declared result of the
	        ' read path.
	        MyBase.New("rulerlevel2", attributes, OfficeRulerLevel2Type.Id, DoubleType.Id)
		End Sub

		#Region "Handles"

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               ' Only a value carrying the ruler-level type id is accepted; the wrapped object
               ' itself is not inspected.
               If accessor.prev.result.TypeId = OfficeRulerLevel2Type.Id Then
                   Return True
               Else
                   Return False
               End If 
		End Function
		
		#End Region
	
		#Region "Execute"
	
		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' The branch on isSettingValue is the only thing that separates assignment from a
               ' read, and no argument count is checked on either path.
               If accessor.isSettingValue Then
		        ' The late-bound property receives the double as a number.
		        Dim valRHS = accessor.value.DoubleVal
		        Dim subjectObj = accessor.prev.result.Obj
		        subjectObj.FirstMargin = valRHS
		        ' The chain's value stays the ruler level, so for example assigning 36 and then
		        ' reading another member still targets the same level.
		        accessor.result = accessor.prev.result
		        accessor.resolved = True
		    Else
		        Dim subjectObj = accessor.prev.result.Obj
		        Dim resultObj As Object = subjectObj.FirstMargin
		        ' The read value is tagged with the double id so numeric members downstream accept
		        ' it.
		        accessor.result = DoubleType.Result(resultObj)
		        accessor.resolved = True
		    End If

			Return accessor.result
		End Function

		#End Region
	End Class

	#End Region

End Class
