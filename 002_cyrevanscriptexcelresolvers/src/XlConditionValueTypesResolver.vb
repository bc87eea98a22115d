' Resolves the XlConditionValueTypes element on an Excel subject into a result typed as
' ExcelXlConditionValueTypesType. That type is the subject type of the condition-value constant
' resolvers, such as xlConditionValueNumber, so scripts reach those constants through this
' element. MEF picks up the class through its IElementResolver export. InitializeMetadata
' registers the one action, whose CanHandle gates the access and whose Execute fills in the
' accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class XlConditionValueTypesResolver
		Inherits AbstractExcelResolver

		''' <summary>
		''' Registers the only action, flagged StaticProperty; the ids handed to its base
		''' constructor repeat SubjectTypeIds and ResultTypeIds below, so the two must change
		''' together.
		''' </summary>
		Protected Overrides Sub InitializeMetadata()

			Dim actNoParams = New action_noparam(ResolverActionAttributes.StaticProperty)
			_actions.Add(actNoParams)
		End Sub

		Public Overrides ReadOnly Property Name() As String
			Get
				Return "XlConditionValueTypes"
			End Get
		End Property

		Public Overrides ReadOnly Property ResultTypeIds() As String
			Get
				Return ExcelXlConditionValueTypesType.Id
			End Get
		End Property

		Public Overrides ReadOnly Property SubjectTypeIds() As String
			Get
                Return ExcelType.Id
			End Get
		End Property

		''' <summary>
		''' Shared so the id can be read without an instance; TypeId returns this same string.
		''' </summary>
		Public Shared ReadOnly Property Id() As String
			Get
				Return "excel.xlconditionvaluetypes"
			End Get
		End Property

		Public Overrides ReadOnly Property TypeId() As String
			Get
				Return Id
			End Get
		End Property

		Public Overrides ReadOnly Property ImageKeys() As String
			Get
				Return "xlconditionvaluetypes"
			End Get
		End Property

		Public Class action_noparam
			Inherits ElementResolverAction
			Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlConditionValueTypesType.Id)
			End Sub

			''' <summary>
			''' The decision rests only on Has0Params; resolver, scope and context are not
			''' consulted.
			''' </summary>
			Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
				If accessor.Has0Params Then
					Return True
				Else
					Return False
				End If
			End Function

			''' <summary>
			''' The Result names a type but is given no value here; result is stored before resolved
			''' is set, and the object returned is read back from the accessor.
			''' </summary>
			Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                Dim res As Result = New Result()
                res.TypeId = ExcelXlConditionValueTypesType.Id
				accessor.result = res
				accessor.resolved = True
				Return accessor.result
			End Function
		End Class
    End Class
