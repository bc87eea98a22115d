' Resolves the edition-options option enum and six of its constants.
' XlEditionOptionsOptionResolver takes the general Excel type as subject and returns a Result
' holding only the option enum's type id. That id is the subject type of xlAutomaticUpdate,
' xlCancel, xlChangeAttributes, xlManualUpdate, xlOpenSource and xlSelect, each of which returns a
' fixed integer through IntegerType.Result. Every class registers one nested action_noparam from
' InitializeMetadata. The action handles only calls without parameters, stores its result on the
' accessor and marks it resolved. The enum's action carries the Default flag and the constants'
' actions carry the UI flag, and the classes share no state.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports cyrevan.script.excel.types
Imports cyrevan.applications.excel.controls

''' <summary>
''' The MEF Export attribute makes this class discoverable as an IElementResolver. Because no
''' constructor is declared, VB's implicit public parameterless one is what the container calls.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAutomaticUpdateResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Fills the inherited _actions list with a single UI-flagged action, so every call on this
	''' constant goes through that action's CanHandle and Execute.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlAutomaticUpdate"
		End Get
	End Property

	''' <summary>
	''' The integer result type must match the last id passed to the action constructor below.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	''' <summary>
	''' The subject is the option enum type, the id that XlEditionOptionsOptionResolver reports as
	''' its result type.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionOptionsOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionoptionsoption.xlautomaticupdate"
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
               ' The ids given to the base are the option enum id as subject and the integer id as
               ' result, repeating the enclosing resolver's metadata.
               MyBase.New("noparam", attributes, ExcelXlEditionOptionsOptionType.Id, IntegerType.Id)
           End Sub

           ''' <summary>
           ''' Accepts only a call with zero parameters. A call with one or more arguments returns
           ''' False and is left to other handling.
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
               Dim r = IntegerType.Result(4) ' xlAutomaticUpdate
               ' Execute reads none of its inputs. The literal 4, wrapped by IntegerType.Result,
               ' is the entire result and is kept on the accessor.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               ' resolved is set only after result is assigned, and accessor.result is returned
               ' rather than r, so the two stay the same object.
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlCancelResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Same one-action registration as the other constants here, using this class's own nested
	''' action_noparam.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlCancel"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionOptionsOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			' The id is the enum resolver's id, excel.xleditionoptionsoption, followed by a dotted
			' lowercase suffix.
			Return "excel.xleditionoptionsoption.xlcancel"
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
               ' Subject and result ids repeat SubjectTypeIds and ResultTypeIds of
               ' xlCancelResolver.
               MyBase.New("noparam", attributes, ExcelXlEditionOptionsOptionType.Id, IntegerType.Id)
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
               Dim r = IntegerType.Result(1) ' xlCancel
               ' Stores IntegerType.Result(1), independent of scope and context.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlChangeAttributesResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers a single UI-flagged action; only the name, id and literal differ from its
	''' siblings.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlChangeAttributes"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionOptionsOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionoptionsoption.xlchangeattributes"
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
               MyBase.New("noparam", attributes, ExcelXlEditionOptionsOptionType.Id, IntegerType.Id)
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
               Dim r = IntegerType.Result(6) ' xlChangeAttributes
               ' The literal 6 is the whole output, stored on the accessor as
               ' IntegerType.Result(6).
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class XlEditionOptionsOptionResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' The enum resolver flags its action Default rather than UI, which is the only difference in
	''' how its action is created.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.Default)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "XlEditionOptionsOption"
		End Get
	End Property

	''' <summary>
	''' The result type is the option enum id, the same id the six constant resolvers in this file
	''' report as their subject, so enum and members are linked by that type id.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return ExcelXlEditionOptionsOptionType.Id
		End Get
	End Property


	''' <summary>
	''' The subject is the general Excel type id, repeated as the action's subject below.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionoptionsoption"
		End Get
	End Property

	Public Overrides ReadOnly Property TypeId As String
		Get
			Return Id
		End Get
	End Property

	''' <summary>
	''' Uses an enum-specific image key instead of the "constant" key its members report.
	''' </summary>
	Public Overrides ReadOnly Property ImageKeys As String
		Get
			Return "xleditionoptionsoption"
		End Get
	End Property

	' Operations
       Public Class action_noparam
           Inherits ElementResolverAction

           Public Sub New(attributes As ResolverActionAttributes)
               ' The ids are ExcelType as subject and the option enum as result, the reverse roles
               ' from the constant actions, where the option enum id is the subject.
               MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlEditionOptionsOptionType.Id)
           End Sub

           Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               If (accessor.Has0Params) Then
                   Return True
               End If
               Return False
           End Function

           ''' <summary>
           ''' Returns a typed but empty result: a new Result whose only set field is TypeId, so the
           ''' caller gets an object of the enum type with no member value.
           ''' </summary>
           Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' === BEGIN CUSTOM CODE HERE =====================

               ' return enum value with resolved type 
               Dim r As New Result()
               ' Without this assignment the Result would keep whatever TypeId its constructor
               ' gives it instead of the option enum id.
               r.TypeId = ExcelXlEditionOptionsOptionType.Id
               accessor.result = r
               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               ' Returned after resolved is flagged, the same ending the constant actions use.
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlManualUpdateResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' One UI-flagged action, built from the action_noparam nested in this class.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlManualUpdate"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionOptionsOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionoptionsoption.xlmanualupdate"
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
               MyBase.New("noparam", attributes, ExcelXlEditionOptionsOptionType.Id, IntegerType.Id)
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
               Dim r = IntegerType.Result(5) ' xlManualUpdate
               ' Stores IntegerType.Result(5). No input affects it.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlOpenSourceResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' The unqualified action_noparam binds to this class's nested type, not to the same-named
	''' classes of the other resolvers.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlOpenSource"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionOptionsOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionoptionsoption.xlopensource"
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
               MyBase.New("noparam", attributes, ExcelXlEditionOptionsOptionType.Id, IntegerType.Id)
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
               Dim r = IntegerType.Result(3) ' xlOpenSource
               ' Stores the literal 3 wrapped by IntegerType.Result, whatever scope or context is
               ' passed.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlSelectResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers one UI-flagged action, following the same pattern as the other constants in this
	''' file.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlSelect"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlEditionOptionsOptionType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xleditionoptionsoption.xlselect"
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
               MyBase.New("noparam", attributes, ExcelXlEditionOptionsOptionType.Id, IntegerType.Id)
           End Sub

           ''' <summary>
           ''' Handles only parameterless calls, the same rule as every action in this file.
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
               Dim r = IntegerType.Result(3) ' xlSelect
               ' The literal 3, wrapped by IntegerType.Result, is stored on the accessor as the
               ' whole result.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               ' Returns accessor.result after resolved is set, so the returned object and the
               ' accessor agree.
               Return accessor.result
           End Function

       End Class


   End Class
