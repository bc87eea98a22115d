' Supplies fill-pattern values to scripts, one resolver class per name, each exported under
' IElementResolver for MEF composition. Every resolver takes ExcelXlPatternType.Id as its subject
' and IntegerType.Id as its result, and registers a single Constant action_noparam in
' InitializeMetadata. For a call with no parameters, CanHandle accepts it, and Execute writes a
' fixed IntegerType.Result to the accessor, sets resolved and returns that same result. The
' resolvers share no state. They differ only in Name, Id and the integer returned, and each Id is
' "excel.xlpattern." followed by the lower-cased Name.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Each of the nine classes in this file carries its own Export attribute under the
''' IElementResolver contract, so each is discovered on its own.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternDownResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		' One action only, flagged Constant; all of the resolver's run-time behaviour lives in
		' that action.
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternDown"
		End Get
	End Property
	
	''' <summary>
	''' Integer result; the nested action's base call repeats this id and must agree with it.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	''' <summary>
	''' The subject is the pattern type, so these resolvers apply to a value of
	''' ExcelXlPatternType.Id, not to the ExcelType subject itself.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			' Dot path made from the pattern namespace and the lower-cased Name; TypeId returns
			' the same string through the override below.
			Return "excel.xlpattern.xlpatterndown"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			' The same "constant" image key as every resolver in this file.
			Return "constant"
		End Get
	End Property
	
	''' <summary>
	''' The name action_noparam repeats in every resolver, but each is a separate type scoped to its
	''' outer class.
	''' </summary>
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			' Arguments: action name, the attributes from InitializeMetadata, subject type id,
			' result type id; the last two must match the outer SubjectTypeIds and ResultTypeIds.
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			' Zero parameters is the only accepted shape; with one or more arguments CanHandle
			' returns False. The resolver, scope and context arguments are ignored.
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Fixed value -4121 for xlPatternDown; the literal is the sole source of the value,
			' with no table or lookup behind it.
			Dim r = IntegerType.Result(-4121)
			' The result is stored, then resolved is set, then the same object is returned, so the
			' caller sees the same value from the return and from accessor.result.
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPatternGray75.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternGray75Resolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternGray75"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpattern.xlpatterngray75"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Returns -4126 whenever the zero-parameter action runs.
			Dim r = IntegerType.Result(-4126)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPatternGray50.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternGray50Resolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternGray50"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpattern.xlpatterngray50"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' -4125, one above the -4126 of Gray75; the gray names do not run in numeric order, as
			' Gray8 and Gray16 below show.
			Dim r = IntegerType.Result(-4125)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPatternAutomatic.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternAutomaticResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternAutomatic"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpattern.xlpatternautomatic"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields -4105, the negative value nearest zero in this file.
			Dim r = IntegerType.Result(-4105)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPatternChecker.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternCheckerResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternChecker"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpattern.xlpatternchecker"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields 9, a small positive value unlike the negative entries above.
			Dim r = IntegerType.Result(9)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPatternCrissCross.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternCrissCrossResolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternCrissCross"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpattern.xlpatterncrisscross"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields 16 for every zero-parameter call.
			Dim r = IntegerType.Result(16)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPatternGray8.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternGray8Resolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternGray8"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpattern.xlpatterngray8"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields 18, larger than the 17 of xlPatternGray16 despite the smaller number in the
			' name, so values cannot be inferred from names.
			Dim r = IntegerType.Result(18)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPatternGray16.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternGray16Resolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternGray16"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpattern.xlpatterngray16"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields 17, one below Gray8's 18.
			Dim r = IntegerType.Result(17)
			accessor.result = r
			accessor.resolved = True
			Return accessor.result
		End Function
	End Class
	
End Class

''' <summary>
''' Value resolver for xlPatternGray25.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPatternGray25Resolver
	Inherits AbstractExcelResolver
	
	Protected Overrides Sub InitializeMetadata()
		Dim _action_noparam As New action_noparam(ResolverActionAttributes.Constant)
		_actions.Add(_action_noparam)
	End Sub
	
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPatternGray25"
		End Get
	End Property
	
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property
	
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlPatternType.Id
		End Get
	End Property
	
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xlpattern.xlpatterngray25"
		End Get
	End Property
	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "constant"
		End Get
	End Property
	
	Public Class action_noparam
		Inherits ElementResolverAction
		
		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("noparam", attributes, ExcelXlPatternType.Id, IntegerType.Id)
		End Sub
		
		Public	Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
			If (accessor.Has0Params) Then
				Return True
			End If
			' Any non-empty parameter list reaches this line and is declined.
			Return False
		End Function
	
		Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
			' Yields -4124; with Gray50 at -4125 and Gray75 at -4126, the three negative gray
			' values step down by one as the name's number rises.
			Dim r = IntegerType.Result(-4124)
			accessor.result = r
			accessor.resolved = True
			' Returns the stored result; the flow is the same as in xlPatternDownResolver.
			Return accessor.result
		End Function
	End Class
	
End Class
