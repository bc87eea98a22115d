' Exposes FirstChild on custom XML node values to the script engine. InitializeMetadata registers
' a single action with no parameters. CanHandle accepts a node from the preceding link, and
' Execute reads FirstChild and wraps it as another node, so the result can feed further node
' members in the same chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class FirstChildResolver
	Inherits AbstractOfficeResolver

       Protected Overrides Sub InitializeMetadata()
           ' No parameters are added, so the action is described as taking no arguments.
           Dim action_customxmlnode_firstchild As New action_customxmlnode_firstchild(0)

           _actions.Add(action_customxmlnode_firstchild)
       End Sub

       #Region "FirstChildResolver"

       Public Overrides ReadOnly Property Name As String
		Get
			Return "FirstChild"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeCustomXMLNodeType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeCustomXMLNodeType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			 Return "office.firstchild"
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
               Return "firstchild"
           End Get
       End Property

       #Region "Actions"

	Public Class action_customxmlnode_firstchild
	    Inherits ElementResolverAction
	    Public Sub New(attributes As ResolverActionAttributes)
	        MyBase.New("customxmlnode", attributes, OfficeCustomXMLNodeType.Id, OfficeCustomXMLNodeType.Id)
		End Sub

		#Region "Handles"

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               ' Accepts only a value tagged with the custom XML node type id by the preceding
               ' link.
               If accessor.prev.result.TypeId = OfficeCustomXMLNodeType.Id Then
                   Return True
               Else
                   Return False
               End If
		End Function

		#End Region

		#Region "Execute"

		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' There are no branches: every call reads FirstChild, whatever arguments or setting
               ' flag the accessor carries.
               Dim subjectObj = accessor.prev.result.Obj
               Dim resultObj As Object = subjectObj.FirstChild
               ' Wrapping the child with the node type id keeps the chain going, so for example
               ' FirstChild can be applied again to reach a grandchild.
               accessor.result = OfficeCustomXMLNodeType.Result(resultObj)
               accessor.resolved = True

			Return accessor.result
		End Function

		#End Region
	End Class

	#End Region

End Class
