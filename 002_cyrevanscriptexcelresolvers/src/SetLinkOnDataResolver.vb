' Adds a SetLinkOnData operation for workbook elements to the script resolver set.
' InitializeMetadata registers a single action that describes two parameters, Name and Procedure.
' That action's Execute passes either one or two parsed script arguments to the workbook's
' SetLinkOnData, depending on how many arguments the accessor carries.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class SetLinkOnDataResolver
	Inherits AbstractExcelResolver

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "SetLinkOnData"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelWorkbookType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.setlinkondata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setlinkondata"
        End Get
    End Property

    ''' <summary>
    ''' The parameters are added in the order Execute reads them, with Name as param1 and Procedure
    ''' as param2. Name is typed as a string, while Procedure accepts any object.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act0 As New action_workbook_setlinkondata(0)
        Dim p0 As ElementResolverParameter = New ElementResolverParameter("Name", StringType.Id, False)
        act0.Add(p0)
        Dim p1 As ElementResolverParameter = New ElementResolverParameter("Procedure", ObjectType.Id, False)
        act0.Add(p1)
		_actions.Add(act0)
	End Sub

	Public Class action_workbook_setlinkondata
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Only the one-argument and two-argument forms are handled, and each argument goes through
		''' ScriptUtils.ParseAccessorParam before the call. With any other count, neither branch
		''' runs, resolved is left unchanged and whatever accessor.result already held is returned.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
				If accessor.Has1Params Then
				Dim obj = accessor.prev.result.Obj
				Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
				obj.SetLinkOnData(p0)
            ' The step's result is the previous result, so the same workbook element stays
            ' available after the call.
            accessor.result = accessor.prev.result
                accessor.resolved = True
			ElseIf accessor.Has2Params Then
				Dim obj = accessor.prev.result.Obj
				Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
				obj.SetLinkOnData(p0,p1)
            accessor.result = accessor.prev.result
                accessor.resolved = True
				End If
            Return accessor.result
		End Function
	End Class


End Class
