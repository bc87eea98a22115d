' Adds a SetParam operation for Excel parameter elements. The single action declares a Type
' argument of type ExcelXlParameterTypeType and a Value argument that accepts any object. Its
' Execute parses both script arguments, passes them to the element's SetParam and yields the empty
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class SetParamResolver
	Inherits AbstractExcelResolver

	Public Overrides ReadOnly Property Name() As String
		Get
			Return "SetParam"
		End Get
	End Property

	Public Overrides ReadOnly Property SubjectTypeIds() As String
		Get
			Return ExcelParameterType.Id
		End Get
	End Property

	Public Overrides ReadOnly Property ResultTypeIds() As String
		Get
			Return EmptyType.Id
		End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.setparam"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "setparam"
        End Get
    End Property

    ''' <summary>
    ''' Type is added first and Value second, which matches the param1 and param2 reads in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act0 As New action_parameter_setparam(0)
        Dim p0 As ElementResolverParameter = New ElementResolverParameter("Type", ExcelXlParameterTypeType.Id, False)
        act0.Add(p0)
        Dim p1 As ElementResolverParameter = New ElementResolverParameter("Value", ObjectType.Id, False)
        act0.Add(p1)
		_actions.Add(act0)
	End Sub

	Public Class action_parameter_setparam
		Inherits ElementResolverAction

		Public Sub New(ByVal attributes As ResolverActionAttributes)
			MyBase.New("parameter", attributes, ExcelParameterType.Id, EmptyType.Id)
		End Sub

		Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
			If accessor.prev.result.TypeId = ExcelParameterType.Id Then
				Return True
			End If
			Return False
		End Function

		''' <summary>
		''' Unlike the sibling resolvers, this action has no branch on the argument count: param1
		''' and param2 are always read and parsed, so SetParam always receives two values.
		''' </summary>
		Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
				Dim obj = accessor.prev.result.Obj
				Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
				Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
				obj.SetParam(p0,p1)
            ' Ends with EmptyType.Result, so the parameter element is not passed on as this step's
            ' result.
            accessor.result = EmptyType.Result
                accessor.resolved = True
            Return accessor.result
		End Function
	End Class


End Class
