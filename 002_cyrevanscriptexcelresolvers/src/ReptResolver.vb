' Offers the worksheet-function Rept to scripts: it takes a text and a count and returns a string.
' The class is exported through MEF. InitializeMetadata declares one action on the
' worksheet-function type with two parameters, Arg1 as string and Arg2 as double, in that order.
' Execute reads both parameters, parses them, calls Rept late-bound on the previous result's
' object and wraps the return as a string result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class ReptResolver
    Inherits AbstractExcelResolver
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Rept"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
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
            Return "excel.rept"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "rept"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_rept = New action_worksheetfunction_rept(0)
        ' Order matters: Execute reads param1 as the text and param2 as the count, matching these
        ' two declarations.
        action_worksheetfunction_rept.Add(New ElementResolverParameter("Arg1", StringType.Id, False))
        action_worksheetfunction_rept.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        _actions.Add(action_worksheetfunction_rept)
    End Sub
    Public Class action_worksheetfunction_rept
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Both parameters are read with no count check, unlike the ReplyWithChanges action, which
        ''' branches on Has0Params or Has1Params. With Excel's WorksheetFunction, text "ab" and
        ''' count 3 give "ababab".
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim wsf As Object = accessor.prev.result.Obj
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim result = wsf.Rept(arg1, arg2)
            ' StringType.Result wraps the raw return so later elements see the string type id.
            accessor.result = StringType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
