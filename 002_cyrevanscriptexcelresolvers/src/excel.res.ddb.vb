' Makes the Excel worksheet function Ddb available to scripts on a WorksheetFunction object,
' yielding a double. It follows the same two-branch design as the Db resolver. Five parameters are
' declared, four doubles and an object-typed fifth, and Execute dispatches on whether four or five
' arguments were supplied. CanHandle gates on the preceding result being a worksheet-function
' object. Execute takes that object, parses each supplied argument, calls Ddb and wraps the
' outcome as a double on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DdbResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_ddb As New action_worksheetfunction_ddb(ResolverActionAttributes.None)
        action_worksheetfunction_ddb.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        action_worksheetfunction_ddb.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        action_worksheetfunction_ddb.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
        action_worksheetfunction_ddb.Add(New ElementResolverParameter("Arg4", DoubleType.Id, False))
        ' Arg5 is declared as an object rather than a double, and only the five-argument branch of
        ' Execute reads it.
        action_worksheetfunction_ddb.Add(New ElementResolverParameter("Arg5", ObjectType.Id, False))
        _actions.Add(action_worksheetfunction_ddb)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Ddb"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.ddb"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ddb"
        End Get
    End Property

    Public Class action_worksheetfunction_ddb
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        ''' <summary>
        ''' The decision rests only on the preceding result's type id; argument count plays no part
        ''' until Execute.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Has4Params is checked before Has5Params. Ddb(a, b, c, d) ends in r.Ddb(p0, p1, p2,
            ' p3), while Ddb(a, b, c, d, e) also passes p4 from param5.
            If accessor.Has4Params Then
                Dim r = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim o = r.Ddb(p0, p1, p2, p3)
                ' Each branch sets both result and resolved itself, so any branch added later must
                ' assign both as well.
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim r = accessor.prev.result.Obj
                Dim p0 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p3 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p4 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim o = r.Ddb(p0, p1, p2, p3, p4)
                accessor.result = DoubleType.Result(o)
                accessor.resolved = True
            End If
            ' With any other argument count, neither branch runs and the value already in
            ' accessor.result is returned with resolved unchanged.
            Return accessor.result
        End Function
    End Class

End Class
