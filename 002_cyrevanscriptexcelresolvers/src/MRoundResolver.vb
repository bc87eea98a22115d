' Lets scripts call MRound on a worksheet-function object and get a Double back. The resolver is
' exported through MEF as an IElementResolver. InitializeMetadata registers one nested action that
' takes two parameters. At run time that action's CanHandle checks the preceding element's result
' type. Execute then parses both parameters, calls MRound on the preceding object and stores the
' wrapped Double on the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> Public Class MRoundResolver
    Inherits AbstractExcelResolver

#Region "Actions"

    Public Class action_worksheetfunction_mround
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the action under the element name "worksheetfunction". It accepts
        ''' ExcelWorksheetFunctionType subjects and produces DoubleType results.
        ''' </summary>
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Accepts only when the element before this one resolved to an
            ' ExcelWorksheetFunctionType result; any other subject type gives False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            Dim parentObj = accessor.prev.result.Obj
            ' Each parameter goes through ScriptUtils.ParseAccessorParam the same way. Param1 and
            ' param2 line up with Arg1 and Arg2 as declared in InitializeMetadata.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim retVal = parentObj.MRound(arg1, arg2)
            ' The wrapped Double is stored on the accessor, which is marked resolved, and is also
            ' returned.
            accessor.result = DoubleType.Result(retVal)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

#End Region


    Public Overrides ReadOnly Property Name As String
        Get
            Return "MRound"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Arg1 is added before Arg2, and that order matches param1 and param2 in Execute.
        Dim a1 As New action_worksheetfunction_mround(0)
        Dim pa1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a1.Add(pa1)
        Dim pa2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        a1.Add(pa2)
        _actions.Add(a1)
    End Sub

    ''' <summary>
    ''' Shadows the base Id so this resolver has its own key, "excel.mround", which TypeId returns
    ''' per instance.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.mround"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mround"
        End Get
    End Property
End Class
