' Resolves the edition-format enum and four of its constants for scripts. XlEditionFormatResolver
' takes the general Excel type as subject and returns a Result that carries only the
' edition-format type id. That id is the subject type that xlBIFF, xlPICT, xlRTF and xlVALU
' declare, and each of those returns a fixed integer wrapped by IntegerType.Result. Every class
' registers one nested action_noparam in InitializeMetadata. That action accepts only
' parameterless calls, writes its value to accessor.result and sets accessor.resolved before
' returning. The enum resolver's action is flagged Default while the constants' actions are
' flagged UI, and the classes share no state.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports cyrevan.script.excel.types
Imports cyrevan.applications.excel.controls

''' <summary>
''' Exported for MEF composition as an IElementResolver, like every class in this file, and created
''' through VB's implicit parameterless constructor.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBIFFResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Adds one UI-flagged action to the inherited _actions list, which is the resolver's only way
	''' to handle a call here.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlBIFF"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	''' <summary>
	''' The subject is the edition-format type, the id that XlEditionFormatResolver below reports as
	''' its result type.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionFormatType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' The id is the enum resolver's id, excel.xleditionformat, followed by a dotted
			' lowercase suffix.
			Return "excel.xleditionformat.xlbiff"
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


       ' Operations
       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(attributes As ResolverActionAttributes)
               ' Subject first, then result: the edition-format id and the integer id, mirroring
               ' SubjectTypeIds and ResultTypeIds above.
               MyBase.New("noparam", attributes, ExcelXlEditionFormatType.Id, IntegerType.Id)
           End Sub

           ''' <summary>
           ''' True only for a call with zero parameters. Any argument makes this action decline the
           ''' call.
           ''' </summary>
           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If (accessor.Has0Params) Then
                   Return True
               End If
               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' === BEGIN CUSTOM CODE HERE =====================


               ' return a typed (non-Any) result
               Dim r = IntegerType.Result(2) ' xlBIFF
               ' The value is the literal 2. Execute returns IntegerType.Result(2) regardless of
               ' scope or context.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               ' resolved is flagged after result is set, and the accessor's field is returned, so
               ' caller and accessor see the same object.
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class XlEditionFormatResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Unlike the constant resolvers, this action is created with ResolverActionAttributes.Default
	''' instead of UI.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.Default)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlEditionFormat"
		End Get
	End Property

	''' <summary>
	''' The result type is the edition-format type, the same id the four constant resolvers in this
	''' file report as their subject, so the enum and its members are linked by that type id.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlEditionFormatType.Id
		End Get
	End Property


	''' <summary>
	''' The subject is the general Excel type id, which is also passed as the action's subject
	''' below.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionformat"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Uses an enum-specific image key rather than the "constant" key its members report.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xleditionformat"
		End Get
	End Property

	' Operations
       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(attributes As ResolverActionAttributes)
               ' Here the subject is ExcelType and the result is the edition-format id. In the
               ' constant actions of this file the edition-format id is the subject instead.
               MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlEditionFormatType.Id)
           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If (accessor.Has0Params) Then
                   Return True
               End If
               Return False
           End Function

           ''' <summary>
           ''' Produces a type rather than a value: a new Result whose TypeId is the edition-format
           ''' id, so the caller gets an object typed as the enum with no member chosen.
           ''' </summary>
           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' === BEGIN CUSTOM CODE HERE =====================

               ' return enum value with resolved type 
               Dim r As New Result()
               ' Without this assignment the new Result would keep whatever TypeId its constructor
               ' gives it instead of the enum id.
               r.TypeId = ExcelXlEditionFormatType.Id
               accessor.result = r
               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               ' Returned after resolved is set, like the constant resolvers' actions.
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlPICTResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Single UI-flagged action, built from the action_noparam nested in this class.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlPICT"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionFormatType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionformat.xlpict"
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


       ' Operations
       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(attributes As ResolverActionAttributes)
               ' Passes the edition-format id as subject and the integer id as result, matching
               ' this resolver's metadata.
               MyBase.New("noparam", attributes, ExcelXlEditionFormatType.Id, IntegerType.Id)
           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If (accessor.Has0Params) Then
                   Return True
               End If
               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' === BEGIN CUSTOM CODE HERE =====================


               ' return a typed (non-Any) result
               Dim r = IntegerType.Result(1) ' xlPICT
               ' Stores the literal 1 as IntegerType.Result(1). No input can change it.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlRTFResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers one UI-flagged action. Only the name, id and literal distinguish this resolver
	''' from its siblings.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlRTF"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionFormatType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionformat.xlrtf"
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


       ' Operations
       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, ExcelXlEditionFormatType.Id, IntegerType.Id)
           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If (accessor.Has0Params) Then
                   Return True
               End If
               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' === BEGIN CUSTOM CODE HERE =====================


               ' return a typed (non-Any) result
               Dim r = IntegerType.Result(4) ' xlRTF
               ' Stores IntegerType.Result(4) on the accessor. Scope and context are not read.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlVALUResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' The unqualified action_noparam here is this class's nested type, resolved by VB's lookup in
	''' the enclosing class first.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlVALU"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionFormatType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionformat.xlvalu"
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


       ' Operations
       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(attributes As ResolverActionAttributes)
               MyBase.New("noparam", attributes, ExcelXlEditionFormatType.Id, IntegerType.Id)
           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If (accessor.Has0Params) Then
                   Return True
               End If
               Return False
           End Function

           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' === BEGIN CUSTOM CODE HERE =====================


               ' return a typed (non-Any) result
               Dim r = IntegerType.Result(8) ' xlVALU
               ' Stores the literal 8 wrapped by IntegerType.Result.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               ' Returns the same object that was just stored in accessor.result.
               Return accessor.result
           End Function

       End Class


   End Class
