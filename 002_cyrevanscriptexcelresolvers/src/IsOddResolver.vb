' Exposes the IsOdd call of a worksheet-function object to scripts as a one-argument element with
' a boolean result. The class is exported to MEF as an IElementResolver. InitializeMetadata builds
' the nested action and declares its Arg1 parameter. CanHandle accepts a previous result typed as
' a worksheet function. Execute parses param1, performs the late-bound call, stores the
' BooleanType-wrapped value on the accessor and returns that same value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IsOddResolver
    Inherits AbstractExcelResolver


    Public Class action_worksheetfunction_isodd
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Any subject other than the worksheet-function type id is declined.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim Obj As Object = accessor.prev.result.Obj
            ' The first script argument is parsed by ScriptUtils before the call.
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late bound: the IsOdd member is looked up on Obj at run time.
            Dim Result As Object = Obj.IsOdd(Arg1)
            accessor.result = BooleanType.Result(Result)
            accessor.resolved = True
            Return accessor.result
        End Function


    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_isodd As New action_worksheetfunction_isodd(ResolverActionAttributes.None)
        ' Arg1 is declared as object-typed, so no numeric type is enforced here.
        action_worksheetfunction_isodd.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        _actions.Add(action_worksheetfunction_isodd)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IsOdd"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.isodd"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "isodd"
        End Get
    End Property

End Class
