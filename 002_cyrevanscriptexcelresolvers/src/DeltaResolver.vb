' Maps the worksheet function Delta into the script language, taking one or two arguments and
' yielding a double. Metadata initialization declares a single action with two parameters, Arg1
' and Arg2, both of the generic object type. At execution the action checks how many parameters
' the accessor carries and parses each raw parameter with ScriptUtils.ParseAccessorParam. It
' forwards them to Delta on the worksheet-function object from the previous step and wraps the
' return as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Public Class DeltaResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_delta As New action_worksheetfunction_delta(0)
        ' Both parameters are declared with the object type id, so no numeric type is enforced at
        ' this level; values are converted only when Execute parses them.
        Dim arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_delta.Add(arg1)
        Dim arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_delta.Add(arg2)
        _actions.Add(action_worksheetfunction_delta)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Delta"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.delta"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "delta"
        End Get
    End Property

    Public Class action_worksheetfunction_delta
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The one-parameter form is tested before the two-parameter form, and each branch
            ' passes exactly as many arguments to Delta as the accessor supplied.
            If (accessor.Has1Params) Then
                Dim av = accessor.prev.result.Obj
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = av.Delta(arg1)
                ' Whatever Delta returns is wrapped as a DoubleType result; for example, the
                ' worksheet Delta of 3 and 3 yields 1, while 3 and 4 yields 0.
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has2Params) Then
                Dim av = accessor.prev.result.Obj
                Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = av.Delta(arg1, arg2)
                accessor.result = DoubleType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
