' Resolves the Trim worksheet function for script chains whose preceding element is a
' worksheet-function object, and returns a String result. One action with a single string
' parameter is registered. Execute parses that one argument, calls Trim late-bound on the previous
' object, and stores the wrapped string on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class TrimResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one parameter is declared, and it is typed as a string, so Execute reads param1 alone.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_worksheetfunction_trim(ResolverActionAttributes.None)
        Dim p_Arg1 As New ElementResolverParameter("Arg1", StringType.Id, False)
        a1.Add(p_Arg1)
        _actions.Add(a1)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Trim"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.trim"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "trim"
        End Get
    End Property
    Public Class action_worksheetfunction_trim
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The category name, subject id and result id given here match SubjectTypeIds and
            ' ResultTypeIds on the outer resolver.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' Uses the same gate as the other worksheet-function resolvers: only the previous result's
        ''' type id is compared.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj()
            Dim param_Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound call on an Object, so the Trim member is looked up on the actual previous
            ' object when this line runs.
            Dim r = obj.Trim(param_Arg1)
            ' Wrapping with StringType.Result makes the element's result agree with the String
            ' type declared for this resolver.
            accessor.result = StringType.Result(r)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
