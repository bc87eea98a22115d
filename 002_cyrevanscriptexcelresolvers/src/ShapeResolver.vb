' Resolves the Shape member for two Excel subject types, a comment and a hyperlink, and turns
' either one into a shape result. The class is exported through MEF as an IElementResolver and
' registers one action per subject. An action accepts only when the previous element's result
' carries its subject type id. It then reads Shape from the wrapped object by late binding and
' stores the wrapped shape on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ShapeResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim a1 As New action_comment_shape(ResolverActionAttributes.None)
		_actions.Add(a1)
		Dim a2 As New action_hyperlink_shape(ResolverActionAttributes.None)
		_actions.Add(a2)
	End Sub

	Public Overrides ReadOnly Property Name As String
		Get
			Return "Shape"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			' Lists exactly the two ids that the actions test, comment first and hyperlink second,
			' joined by a comma.
			Return (ExcelCommentType.Id + "," + ExcelHyperlinkType.Id)
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelShapeType.Id
		End Get
	End Property

	''' <summary>
	''' Shadows replaces the base Id with this resolver's key, and TypeId returns the same string.
	''' </summary>
	Public Shared Shadows ReadOnly Property Id As String
		Get
			Return "excel.shape"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "shape"
		End Get
	End Property

#Region "Actions"

#Region "Comment.Shape"
	' Comment.Shape 注释形状
	Class action_comment_shape
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("comment", attributes, ExcelCommentType.Id, ExcelShapeType.Id)
		End Sub

		''' <summary>
		''' Relies on accessor.prev.result being set. On a type mismatch it returns False and leaves
		''' the accessor untouched.
		''' </summary>
		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelCommentType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Reads Shape from the comment object at run time and wraps it with ExcelShapeType.Result.
		''' The value returned is the same object that is stored in accessor.result.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			Dim xlShape = xlObj.Shape
			accessor.result = ExcelShapeType.Result(xlShape)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#Region "Hyperlink.Shape"
	' Hyperlink.Shape 形状
	Class action_hyperlink_shape
		Inherits ElementResolverAction

		Public Sub New(attributes As ResolverActionAttributes)
			MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, ExcelShapeType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Identical to the comment action apart from the subject type it accepts.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
			Dim xlObj As Object = accessor.prev.result.Obj
			Dim xlShape = xlObj.Shape
			accessor.result = ExcelShapeType.Result(xlShape)
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
#End Region

#End Region

End Class
