' Exposes three Excel enumeration types and their named integer constants to the script resolver
' system, as classes exported through MEF under the IElementResolver contract. Each class
' registers one parameterless action in InitializeMetadata. That action accepts an access only
' when it carries no arguments, then writes its Result into the ElementAccessor and marks it
' resolved. The enumeration resolvers (XlLegendPosition, XlLineStyle, XlLink) take an ExcelType
' subject and produce a Result typed with the enumeration's type id. That same id is the
' SubjectTypeIds of the constant resolvers listed after each one, and those constants produce
' IntegerType results. The type ids, Ids and names must stay consistent across both levels for
' each constant to stay paired with its enumeration.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Enumeration-level resolver for legend positions. Applied with no arguments to an ExcelType
''' subject, it yields a Result that holds no value, only the ExcelXlLegendPositionType id. That id
''' is the subject declared by the left, right and top constant resolvers that follow.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlLegendPositionResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers the single action this resolver owns. The attributes value 0 is used by the three
	''' enumeration resolvers in this file, while every constant resolver passes 128.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(0)
		_actions.Add(_action)
	End Sub

	''' <summary>
	''' Each resolver nests its own action_noparam, so the outer class, not the shared "noparam"
	''' action name, is what tells the actions apart.
	''' </summary>
	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			' The third and fourth base arguments repeat this class's SubjectTypeIds
			' (ExcelType.Id) and ResultTypeIds (ExcelXlLegendPositionType.Id). Changing one side
			' without the other leaves the action and the resolver describing different types.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLegendPositionType.Id)
		End Sub

		''' <summary>
		''' The resolver, scope and context arguments are not consulted; the decision rests only on
		''' the accessor's parameter count.
		''' </summary>
		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			' Only an access with zero parameters is accepted. Any argument, as in
			' XlLegendPosition(1), makes this return False and the action declines it.
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' A fresh Result is built on each call and carries no value, only a TypeId. Its
			' purpose is to mark the accessed element as being of the legend-position enumeration
			' type.
			Dim __result As Result = new Result()
			__result.TypeId = ExcelXlLegendPositionType.Id
			
			' The result is stored on the accessor and the accessor is flagged resolved. The
			' method then returns accessor.result, which here is the same object as __result, so
			' callers get the same answer from either place.
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	''' <summary>
	''' Name keeps its mixed case, while Id and ImageKeys use lowercase strings. These are separate
	''' literals, so a rename has to touch each of them.
	''' </summary>
	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlLegendPosition"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelXlLegendPositionType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property


	''' <summary>
	''' Shared so the id can be read without an instance; TypeId below returns this same string.
	''' Each constant's Id extends it with a dot and the lowercase constant name, for example
	''' excel.xllegendposition.xllegendpositionleft.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllegendposition"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Enumeration resolvers use a key named after themselves, whereas every constant resolver in
	''' this file returns "constant".
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xllegendposition"
		End Get
	End Property
End Class

''' <summary>
''' Constant resolver under XlLegendPosition. Accessed with no arguments on a subject of
''' ExcelXlLegendPositionType, it yields the integer -4131 as an IntegerType result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlLegendPositionLeftResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' The attributes value 128 is the one every constant resolver here passes, unlike the 0
		' used by the enumeration resolvers.
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			' The subject is the enumeration type id rather than ExcelType. This pairs the
			' constant with the Result that XlLegendPositionResolver produces, not with the Excel
			' subject directly.
			MyBase.New("noparam", attributes, ExcelXlLegendPositionType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			' The same zero-parameter rule as the enumeration action applies; a constant read with
			' arguments is declined.
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' IntegerType.Result builds a value-bearing result in one call, so no TypeId is
			' assigned by hand as in the enumeration actions. ResultTypeIds reports IntegerType.Id
			' to match.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(-4131)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlLegendPositionLeft"
		End Get
	End Property

	''' <summary>
	''' The result is declared as a plain integer, not the legend-position enumeration type, which
	''' is why the action also passes IntegerType.Id as its last base argument.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLegendPositionType.Id
		End Get
	End Property


	''' <summary>
	''' Dotted under the enumeration's Id "excel.xllegendposition", so the two-level relationship is
	''' visible in the id string.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllegendposition.xllegendpositionleft"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Same shape as the left constant resolver. Only Name, Id and the produced integer differ: a
''' no-argument read of xlLegendPositionRight on a legend-position subject yields -4152.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlLegendPositionRightResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			' Subject and result ids mirror this class's SubjectTypeIds and ResultTypeIds, as in
			' each constant resolver.
			MyBase.New("noparam", attributes, ExcelXlLegendPositionType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlLegendPositionRight.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(-4152)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlLegendPositionRight"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLegendPositionType.Id
		End Get
	End Property


	''' <summary>
	''' Must stay unique among exported resolvers' ids; it differs from the left and top constants
	''' only in its last segment.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllegendposition.xllegendpositionright"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Third legend-position constant. A no-argument read of xlLegendPositionTop on an
''' ExcelXlLegendPositionType subject yields -4160.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlLegendPositionTopResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLegendPositionType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			' Declines any access with parameters, the same as its sibling constants.
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlLegendPositionTop.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(-4160)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlLegendPositionTop"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLegendPositionType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllegendposition.xllegendpositiontop"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Shares the "constant" key with the other constant resolvers.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Enumeration-level resolver for line styles. With no arguments on an ExcelType subject, it yields
''' a Result typed ExcelXlLineStyleType. That type is the subject of the seven line-style constant
''' resolvers that follow, from xlContinuous to xlSlantDashDot.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlLineStyleResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Attributes value 0, as for the other enumeration resolvers.
		Dim _action = new action_noparam(0)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			' Subject ExcelType.Id and result ExcelXlLineStyleType.Id, matching SubjectTypeIds and
			' ResultTypeIds below.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLineStyleType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Builds a typed Result without a value. The TypeId set here is the same id that the
			' line-style constants declare as their subject.
			Dim __result As Result = new Result()
			__result.TypeId = ExcelXlLineStyleType.Id
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlLineStyle"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			' Constant ids under this enumeration start with this prefix, for example
			' excel.xllinestyle.xldash.
			Return "excel.xllinestyle"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xllinestyle"
		End Get
	End Property
End Class

''' <summary>
''' Line-style constant that yields the integer 1. xlExcelLinks, further down, yields 1 as well,
''' under the XlLink subject; both results are IntegerType, so the value alone does not show which
''' enumeration it came from.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlContinuousResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			' The subject is ExcelXlLineStyleType, so this constant pairs with
			' XlLineStyleResolver's result, not with the link enumeration that also has a constant
			' worth 1.
			MyBase.New("noparam", attributes, ExcelXlLineStyleType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlContinuous.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(1)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlContinuous"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllinestyle.xlcontinuous"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Line-style constant yielding 5. xlPublishers under XlLink also yields 5, so the same integer
''' appears in two enumerations.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDashDotDotResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLineStyleType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlDashDotDot.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(5)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlDashDotDot"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			' Distinct from excel.xllinestyle.xldashdot only by the extra "dot" segment text, so a
			' typo in either string can collide with the other.
			Return "excel.xllinestyle.xldashdotdot"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Line-style constant: a no-argument read of xlDashDot yields 4.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDashDotResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLineStyleType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlDashDot.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(4)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlDashDot"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllinestyle.xldashdot"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Line-style constant: a no-argument read of xlDash on an ExcelXlLineStyleType subject yields
''' -4115.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDashResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLineStyleType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlDash.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(-4115)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlDash"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllinestyle.xldash"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Line-style constant: a no-argument read of xlDot yields -4118.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDotResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLineStyleType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlDot.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(-4118)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlDot"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllinestyle.xldot"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Line-style constant: a no-argument read of xlDouble yields -4119.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDoubleResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLineStyleType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlDouble.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(-4119)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlDouble"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllinestyle.xldouble"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Line-style constant: a no-argument read of xlLineStyleNone yields -4142.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlLineStyleNoneResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLineStyleType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlLineStyleNone.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(-4142)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlLineStyleNone"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllinestyle.xllinestylenone"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Last of the line-style constants: a no-argument read of xlSlantDashDot yields 13.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlSlantDashDotResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLineStyleType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlSlantDashDot.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(13)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlSlantDashDot"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLineStyleType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllinestyle.xlslantdashdot"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Enumeration-level resolver for links. With no arguments on an ExcelType subject, it yields a
''' valueless Result typed ExcelXlLinkType, which the xlExcelLinks, xlOLELinks and xlPublishers
''' constants declare as their subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlLinkResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(0)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			' Subject ExcelType.Id and result ExcelXlLinkType.Id, mirroring the outer
			' SubjectTypeIds and ResultTypeIds.
			MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLinkType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Only the TypeId is set on the new Result; it is what the link constants below take
			' as their subject.
			Dim __result As Result = new Result()
			__result.TypeId = ExcelXlLinkType.Id
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "XlLink"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return ExcelXlLinkType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			' Prefix for the three link constant ids that follow.
			Return "excel.xllink"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "xllink"
		End Get
	End Property
End Class

''' <summary>
''' Link constant: a no-argument read of xlExcelLinks on an ExcelXlLinkType subject yields 1, the
''' same integer xlContinuous yields under XlLineStyle.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlExcelLinksResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			' The subject ExcelXlLinkType ties this constant to XlLinkResolver's result.
			MyBase.New("noparam", attributes, ExcelXlLinkType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlExcelLinks.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(1)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlExcelLinks"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLinkType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllink.xlexcellinks"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Link constant: a no-argument read of xlOLELinks yields 2.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlOLELinksResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLinkType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlOLELinks.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(2)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlOLELinks"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLinkType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllink.xlolelinks"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class

''' <summary>
''' Link constant: a no-argument read of xlPublishers yields 5, the same integer xlDashDotDot yields
''' under XlLineStyle.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPublishersResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		Dim _action = new action_noparam(128)
		_actions.Add(_action)
	End Sub

	Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(
			   ByVal attributes As ResolverActionAttributes
			)
			MyBase.New("noparam", attributes, ExcelXlLinkType.Id, cyrevan.script.common.IntegerType.Id)
		End Sub

		Public Overrides Function CanHandle(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
			
			If accessor.Has0Params Then
				Return True
			End If
			
			Return False
		End Function
		
		Public Overrides Function Execute(ByVal resolver As IElementResolver, scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' The integer produced for xlPublishers.
			Dim __result As Result = cyrevan.script.common.IntegerType.Result(5)
			
			accessor.result = __result
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class


	Public Overrides ReadOnly Property Name() As String
		Get
			Return "xlPublishers"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return cyrevan.script.common.IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelXlLinkType.Id
		End Get
	End Property


	Public Shared ReadOnly Property Id() As String
		Get
			Return "excel.xllink.xlpublishers"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId() As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Shares the "constant" key with every other constant resolver in this file.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys() As String
		Get
			Return "constant"
		End Get
	End Property
End Class
