' Exposes the worksheet function LinEst to scripts. The resolver is exported through MEF as an
' IElementResolver and registers one action. That action takes the worksheet-function object
' produced by the previous element in the chain and calls LinEst on it with one to four parsed
' arguments. The resolver's properties describe the subject and result type ids. The nested action
' does the work: CanHandle checks the previous result's type id, and Execute reads the accessor's
' parameters and stores the wrapped result back on the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class LinEstResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Declares four positional arguments, Arg1 to Arg4, each typed as ObjectType, which line
        ' up with the one-to-four-argument branches in Execute.
        Dim action_worksheetfunction_linest = New action_worksheetfunction_linest(ResolverActionAttributes.None)
        action_worksheetfunction_linest.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        action_worksheetfunction_linest.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        action_worksheetfunction_linest.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        action_worksheetfunction_linest.Add(New ElementResolverParameter("Arg4", ObjectType.Id, False))
        _actions.Add(action_worksheetfunction_linest)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LinEst"
        End Get
    End Property
    ''' <summary>
    ''' The subject must be a worksheet-function object, and CanHandle checks the same id at run
    ''' time.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    ''' <summary>
    ''' The shared Id lets other code refer to this resolver's key without an instance, and TypeId
    ''' returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.linest"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "linest"
        End Get
    End Property

    Public Class action_worksheetfunction_linest
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only when the element before this one resolved to the worksheet-function
            ' type; for any other type id CanHandle returns False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The branches are tested in order from one to four parameters, and the first one that
            ' holds is used. Each branch parses its arguments with ScriptUtils.ParseAccessorParam
            ' and makes a late-bound LinEst call on the previous result's object, so an argument
            ' mismatch only shows up at run time. If no branch holds, accessor.result is returned
            ' as it was and resolved is left unset.
            If accessor.Has1Params Then
                Dim objAny1 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim res = objAny1.LinEst(param1)
                ' The raw return value is wrapped as a generic ObjectType result, matching
                ' ResultTypeIds.
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim objAny1 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim res = objAny1.LinEst(param1, param2)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim objAny1 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim res = objAny1.LinEst(param1, param2, param3)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                ' For a call with four arguments, param1 to param4 map in order onto LinEst's four
                ' positional arguments.
                Dim objAny1 As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim res = objAny1.LinEst(param1, param2, param3, param4)
                accessor.result = ObjectType.Result(res)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
