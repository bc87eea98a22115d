' Exposes the worksheet function Bin2Hex to scripts as a call on an Excel WorksheetFunction value,
' with one or two arguments. The exported resolver registers one action that declares both
' parameters. CanHandle checks that the previous result is a WorksheetFunction. Execute picks a
' branch from the number of arguments the accessor reports, parses them and wraps the returned
' value as a String result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class Bin2HexResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        'worksheetfunction
        Dim action_worksheetfunction_bin2hex = New action_worksheetfunction_bin2hex(0)
        ' Two parameters are declared on the one action, both as ObjectType. Execute decides at
        ' run time whether the second one is passed on.
        Dim param1_action_worksheetfunction_bin2hex = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_bin2hex.Add(param1_action_worksheetfunction_bin2hex)
        Dim param2_action_worksheetfunction_bin2hex = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_bin2hex.Add(param2_action_worksheetfunction_bin2hex)
        _actions.Add(action_worksheetfunction_bin2hex)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Bin2Hex"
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
            Return "excel.bin2hex"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bin2hex"
        End Get
    End Property



    Class action_worksheetfunction_bin2hex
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

            ' The one-argument case is tested first and returns straight away. The two-argument
            ' branch is reached only when Has1Params is False.
            If accessor.Has1Params Then
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim result = owner.Bin2Hex(param1)
                accessor.result = StringType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' With two arguments, both are parsed the same way and forwarded in order. Bin2Hex(a,
            ' b) on the owner receives param1 then param2.
            If accessor.Has2Params Then
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                Dim result = owner.Bin2Hex(param1, param2)
                accessor.result = StringType.Result(result)
                accessor.resolved = True
                Return accessor.result
            End If

            ' If neither Has1Params nor Has2Params is True, no call is made, resolved is left as
            ' it was, and the accessor's existing result is returned.
            Return accessor.result
        End Function
    End Class

End Class
