' Exposes the worksheet function Irr to scripts through a resolver that MEF discovers by its
' IElementResolver export. InitializeMetadata registers one action that declares two parameters.
' At run time the action accepts an element only when the preceding result is a worksheet-function
' object. It then calls Irr on that object with one or two parsed arguments and wraps the number
' as a double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class IrrResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_irr(ResolverActionAttributes.NONE)
        ' Both parameters use ObjectType.Id, so metadata does not constrain their value types;
        ' ScriptUtils.ParseAccessorParam converts them in Execute.
        Dim param1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(param1)
        Dim param2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(param2)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Irr"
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

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.irr"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "irr"
        End Get
    End Property

    Public Class action_worksheetfunction_irr
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Only a previous result of worksheet-function type is accepted; any other type id falls
        ''' through to False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The one-argument form is tested first, and the two-argument call runs only when
            ' Has1Params is false and Has2Params is true. If neither holds, Irr is not called,
            ' resolved is left unchanged and whatever accessor.result already held is returned.
            If accessor.Has1Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim value = o.Irr(p1)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim o = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim value = o.Irr(p1, p2)
                accessor.result = DoubleType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
