' Makes the worksheet-function Frequency call available to scripts. InitializeMetadata registers
' one action with two object-typed parameters. CanHandle accepts it only after a step that
' produced a worksheet-function object. Execute parses both script arguments, calls Frequency on
' that object and hands back whatever it returns as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FrequencyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New FrequencyResolver.action_worksheetfunction_frequency(0)
        ' Arg1 and Arg2 are added in the order in which Execute reads accessor.param1 and
        ' accessor.param2.
        Dim param1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(param1)
        Dim param2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(param2)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Frequency"
        End Get
    End Property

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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.frequency"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "frequency"
        End Get
    End Property

    Public Class action_worksheetfunction_frequency
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Unlike the FTest action, the result type here is ObjectType, so the return of
            ' Frequency is not narrowed to a number.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim target = accessor.prev.result.Obj
            Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Both arguments are forwarded exactly as ParseAccessorParam produced them; this
            ' method does not check their shape.
            Dim result = target.Frequency(Arg1, Arg2)
            ' ObjectType.Result wraps the return as is, and setting resolved marks this step done
            ' for the caller.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
