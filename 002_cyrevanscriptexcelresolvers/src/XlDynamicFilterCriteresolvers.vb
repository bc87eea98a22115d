' Exposes four script constants whose subject is the dynamic-filter-criteria type, one resolver
' class per constant, each returning a fixed integer. Every class takes the same path:
' InitializeMetadata registers one nested action_noparam, and the metadata properties report its
' name, id, subject type and integer result type. When a call is resolved, CanHandle accepts it
' only if it has no parameters, and Execute writes the integer into the accessor and marks it
' resolved. The classes share no state. The only coupling is that the ids passed to each action
' constructor repeat the ones its enclosing resolver reports.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Imports cyrevan.script.excel.types
Imports cyrevan.applications.excel.controls

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an
''' IElementResolver. The class declares no constructor, so VB supplies the public parameterless one
''' that the container uses to create it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFilterTodayResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Overrides a base-class hook that fills the inherited _actions list. This resolver adds a
	''' single UI-flagged action, and that action's CanHandle and Execute hold all of the resolution
	''' logic shown here.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		' The unqualified name binds to the action_noparam nested in this class. Every resolver
		' here declares its own class of that name, and only the nesting keeps them apart, so
		' moving one out to namespace level would make the names clash.
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlFilterToday"
		End Get
	End Property

	''' <summary>
	''' The result type is the integer type, the same id passed as the last argument of the action
	''' constructor below, so change both together.
	''' </summary>
	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	''' <summary>
	''' The subject type id is also passed as the action's subject below. If the two differ, the
	''' metadata and the action describe different calls.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlDynamicFilterCriteriaType.Id
		End Get
	End Property

	''' <summary>
	''' Shared, so other code can read the id without creating a resolver. TypeId below returns this
	''' same value, so the static id and the instance id cannot drift apart.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xldynamicfiltercriteria.xlfiltertoday"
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
               ' The two ids passed here are the enclosing resolver's subject type (the
               ' filter-criteria enum) and its result type (integer), in that order.
               MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
           End Sub

           ''' <summary>
           ''' Returns True only when the accessor reports zero parameters. A call carrying any
           ''' argument is not handled by this action.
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
               Dim r = IntegerType.Result(1) ' xlFilterToday
               ' Execute ignores resolver, scope and context, so the value comes only from the
               ' literal: 1, wrapped by IntegerType.Result. It is stored on the accessor so the
               ' caller can read it there as well as from the return value.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               ' resolved is set only after result is assigned, and the method returns the
               ' accessor's field rather than r, so the returned object and accessor.result are
               ' the same.
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlFilterTomorrowResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Same single-action setup as the other constants in this file; only the name, id and literal
	''' differ.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlFilterTomorrow"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlDynamicFilterCriteriaType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xldynamicfiltercriteria.xlfiltertomorrow"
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
               ' Subject and result ids match SubjectTypeIds and ResultTypeIds of
               ' xlFilterTomorrowResolver.
               MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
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
               Dim r = IntegerType.Result(3) ' xlFilterTomorrow
               ' The literal 3 is the whole output. With no parameters, Execute stores
               ' IntegerType.Result(3) on the accessor.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlFilterYearToDateResolver
	Inherits AbstractExcelResolver

	''' <summary>
	''' Registers one UI-flagged action, built from the action_noparam nested in this class.
	''' </summary>
	Protected Overrides Sub InitializeMetadata()
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlFilterYearToDate"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlDynamicFilterCriteriaType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xldynamicfiltercriteria.xlfilteryeartodate"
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
               MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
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
               Dim r = IntegerType.Result(16) ' xlFilterYearToDate
               ' Stores IntegerType.Result(16). The value is a literal, so every evaluation yields
               ' 16.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               Return accessor.result
           End Function

       End Class


   End Class


<Export(GetType(IElementResolver))>
Public Class xlFilterYesterdayResolver
	Inherits AbstractExcelResolver

	Protected Overrides Sub InitializeMetadata()
		' Built from this class's own nested action_noparam, not from the same-named classes
		' above.
		Dim action = New action_noparam(ResolverActionAttributes.UI)
		_actions.Add(action)
	End Sub

	' metadata definitions
	Public Overrides ReadOnly Property Name As String
		Get
			Return "xlFilterYesterday"
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return IntegerType.Id
		End Get
	End Property


	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return ExcelXlDynamicFilterCriteriaType.Id
		End Get
	End Property

	Public Shared ReadOnly Property Id As String
		Get
			Return "excel.xldynamicfiltercriteria.xlfilteryesterday"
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
               MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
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
               Dim r = IntegerType.Result(2) ' xlFilterYesterday
               ' Stores IntegerType.Result(2) whatever scope or context is passed.
               accessor.result = r

               ' === END CUSTOM CODE HERE =====================

               accessor.resolved = True
               ' Returns the accessor's result after resolved has been set, matching the other
               ' constants in this file.
               Return accessor.result
           End Function

       End Class


   End Class
