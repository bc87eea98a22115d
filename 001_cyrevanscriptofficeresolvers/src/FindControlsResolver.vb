' Exposes a FindControls member on command-bar collection values to the script engine, and runs it
' by calling FindControls on the wrapped object. InitializeMetadata builds one action, declares
' four optional-looking parameters on it and registers it in _actions. The host finds the resolver
' through its MEF export. CanHandle then checks the type of the value produced by the preceding
' link. Execute forwards zero to four parsed arguments in order and stores the wrapped controls
' result on the accessor, where the next link reads it as prev.result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a container that gathers IElementResolver parts discover this class without
''' any direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class FindControlsResolver
	Inherits AbstractOfficeResolver

       Protected Overrides Sub InitializeMetadata()
           ' The 0 is handed through as the action's ResolverActionAttributes. Parameters are
           ' added in the same order Execute reads param1 to param4, so reordering these lines
           ' would misdescribe which argument is Type, Id, Tag or Visible.
           Dim action_commandbars_findcontrols As New action_commandbars_findcontrols(0)

           Dim param_Type As New ElementResolverParameter("Type", ObjectType.Id, False)
           action_commandbars_findcontrols.Add(param_Type)
           Dim param_Id As New ElementResolverParameter("Id", ObjectType.Id, False)
           action_commandbars_findcontrols.Add(param_Id)
           Dim param_Tag As New ElementResolverParameter("Tag", ObjectType.Id, False)
           action_commandbars_findcontrols.Add(param_Tag)
           Dim param_Visible As New ElementResolverParameter("Visible", ObjectType.Id, False)
           action_commandbars_findcontrols.Add(param_Visible)
           _actions.Add(action_commandbars_findcontrols)
       End Sub

       #Region "FindControlsResolver"

       Public Overrides ReadOnly Property Name As String
		Get
			Return "FindControls"
		End Get
	End Property

	''' <summary>
	''' These ids must agree with the ones given to the action's constructor and tested in
	''' CanHandle, or the declared and actual subject and result types would differ.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds As String
		Get
			Return OfficeCommandBarsType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds As String
		Get
			Return OfficeCommandBarControlsType.Id
		End Get
	End Property

	''' <summary>
	''' Shared so the type id can be referenced without an instance; TypeId returns this same
	''' string.
	''' </summary>
	Public Shared ReadOnly Property Id As String
		Get
			 Return "office.findcontrols"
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
               Return "findcontrols"
           End Get
       End Property

       #Region "Actions"

	Public Class action_commandbars_findcontrols
	    Inherits ElementResolverAction
	    Public Sub New(attributes As ResolverActionAttributes)
	        ' Passes the "commandbars" label, the attributes, and the subject and result type ids
	        ' to the base action.
	        MyBase.New("commandbars", attributes, OfficeCommandBarsType.Id, OfficeCommandBarControlsType.Id)
		End Sub

		#Region "Handles"

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
               ' Only a command-bar collection from the preceding link is accepted; any other type
               ' makes this action decline.
               If accessor.prev.result.TypeId = OfficeCommandBarsType.Id Then
                   Return True
               Else
                   Return False
               End If
		End Function

		#End Region

		#Region "Execute"

		Public Overrides Function Execute( resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
               ' Branches on how many arguments the script supplied and forwards exactly that
               ' many, positionally, so FindControls(a, b) becomes subjectObj.FindControls(Type,
               ' Id) with Tag and Visible left out of the call. If none of these counts matches,
               ' no branch runs, resolved is not set here and whatever result the accessor already
               ' held is returned.
               If accessor.Has0Params Then
                   Dim subjectObj = accessor.prev.result.Obj
                   Dim resultObj As Object = subjectObj.FindControls
                   ' Tagging the raw object with the controls type id is what lets the next link's
                   ' CanHandle recognise it.
                   accessor.result = OfficeCommandBarControlsType.Result(resultObj)
                   accessor.resolved = True
               ElseIf accessor.Has1Params Then
                   Dim subjectObj = accessor.prev.result.Obj
                   Dim Type = ParseAccessorParam(accessor.param1)
                   Dim resultObj As Object = subjectObj.FindControls(Type)
                   accessor.result = OfficeCommandBarControlsType.Result(resultObj)
                   accessor.resolved = True
               ElseIf accessor.Has2Params Then
                   Dim subjectObj = accessor.prev.result.Obj
                   Dim Type = ParseAccessorParam(accessor.param1)
                   Dim Id = ParseAccessorParam(accessor.param2)
                   Dim resultObj As Object = subjectObj.FindControls(Type, Id)
                   accessor.result = OfficeCommandBarControlsType.Result(resultObj)
                   accessor.resolved = True
               ElseIf accessor.Has3Params Then
                   Dim subjectObj = accessor.prev.result.Obj
                   Dim Type = ParseAccessorParam(accessor.param1)
                   Dim Id = ParseAccessorParam(accessor.param2)
                   Dim Tag = ParseAccessorParam(accessor.param3)
                   Dim resultObj As Object = subjectObj.FindControls(Type, Id, Tag)
                   accessor.result = OfficeCommandBarControlsType.Result(resultObj)
                   accessor.resolved = True
               ElseIf accessor.Has4Params Then
                   Dim subjectObj = accessor.prev.result.Obj
                   Dim Type = ParseAccessorParam(accessor.param1)
                   Dim Id = ParseAccessorParam(accessor.param2)
                   Dim Tag = ParseAccessorParam(accessor.param3)
                   Dim Visible = ParseAccessorParam(accessor.param4)
                   Dim resultObj As Object = subjectObj.FindControls(Type, Id, Tag, Visible)
                   accessor.result = OfficeCommandBarControlsType.Result(resultObj)
                   accessor.resolved = True
               End If

			Return accessor.result
		End Function

		#End Region
	End Class

	#End Region

End Class
