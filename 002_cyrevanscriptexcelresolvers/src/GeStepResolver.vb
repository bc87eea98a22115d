' Exposes a worksheet-function call named GeStep to the script engine as an exportable element
' resolver whose subject is an Excel worksheet-function object. InitializeMetadata registers one
' action with two parameter descriptors, and the read-only properties give the engine the name,
' subject type, Double result type and identifiers it matches on. At run time the nested action's
' CanHandle checks the previous element's result type, then Execute forwards the parsed arguments
' to that object by late binding and stores a Double-wrapped result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class GeStepResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' Parameters are added in the order Arg1, Arg2, which is the order Execute reads them back
        ' as param1 and param2.
        Dim a As New action_worksheetfunction_gestep(ResolverActionAttributes.None)
        a.Add(New ElementResolverParameter("Arg1", cyrevan.script.common.ObjectType.Id, False))
        a.Add(New ElementResolverParameter("Arg2", cyrevan.script.common.ObjectType.Id, False))
        _actions.Add(a)
    End Sub
		
    Public Overrides ReadOnly Property Name As String
        Get
            Return "GeStep"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property
    ''' <summary>
    ''' Overloads Shared hides any base Id of the same signature; TypeId returns this value so
    ''' type-level and instance lookups give the same identifier.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String 
        Get
            Return "excel.gestep"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return GeStepResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gestep"
        End Get
    End Property
	
    Public Class action_worksheetfunction_gestep
        Inherits ElementResolverAction
		
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction",attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub
		
        ''' <summary>
        ''' Only the type tag of the preceding result is tested; the argument count is not checked
        ''' here and is left to Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,  ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
				
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function
		
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, Context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The one-argument branch is tested first; when the accessor reports neither one nor
            ' two parameters, nothing is called, resolved is left as it was and whatever result
            ' the accessor already held is returned.
            If accessor.Has1Params Then
					
                Dim lo As Object = accessor.prev.result.Obj
                Dim param1 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param1)
							
                ' The call is late-bound, so the member is looked up by name on the runtime object
                ' and a subject without a matching GeStep fails only when this line runs.
                Dim result As Object = lo.GeStep(param1)
                accessor.result = cyrevan.script.common.DoubleType.Result(result)
                accessor.resolved = True
					
            ElseIf accessor.Has2Params Then
					
                Dim lo As Object = accessor.prev.result.Obj
                Dim param1 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param2)
							
                Dim result As Object = lo.GeStep(param1, param2)
                ' The raw return value is wrapped as a Double result so the next element sees the
                ' declared result type.
                accessor.result = cyrevan.script.common.DoubleType.Result(result)
                accessor.resolved = True
					
            End If

            Return accessor.result
        End Function
    End Class
End Class
