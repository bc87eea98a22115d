' Exposes the worksheet function Bin2Oct to scripts as a call on an Excel WorksheetFunction value,
' taking one or two arguments. The MEF-exported resolver registers a single action that declares
' both parameters. CanHandle requires a WorksheetFunction as the previous result. Execute chooses
' between the one- and two-argument call from the accessor's parameter flags and wraps the outcome
' as a String result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class Bin2OctResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        'worksheetfunction
        Dim action_worksheetfunction_bin2oct = New action_worksheetfunction_bin2oct(0)
        ' Both parameters are typed ObjectType. Declaring the second one here does not force
        ' callers to supply it, because Execute branches on the actual count.
        Dim param1_action_worksheetfunction_bin2oct = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_bin2oct.Add(param1_action_worksheetfunction_bin2oct)
        Dim param2_action_worksheetfunction_bin2oct = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_bin2oct.Add(param2_action_worksheetfunction_bin2oct)
        _actions.Add(action_worksheetfunction_bin2oct)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Bin2Oct"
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
            Return "excel.bin2oct"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bin2oct"
        End Get
    End Property



    Class action_worksheetfunction_bin2oct
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim owner = accessor.prev.result.Obj

            ' Has1Params is checked before Has2Params. When it is True, only param1 is parsed and
            ' the call returns without looking at param2.
            If accessor.Has1Params Then
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim result = owner.Bin2Oct(param1)
                accessor.result = StringType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' The two-argument path parses param1 and param2 with the same helper and passes them
            ' to Bin2Oct in that order.
            If accessor.Has2Params Then
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                Dim result = owner.Bin2Oct(param1, param2)
                accessor.result = StringType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' If the accessor reports neither one nor two parameters, Bin2Oct is not called and
            ' the accessor's result is returned untouched, without setting resolved.
            Return accessor.result
        End Function
    End Class

End Class
