' Exposes the worksheet function Bin2Dec to scripts as a call on an Excel WorksheetFunction value.
' The MEF-exported resolver registers one action that takes a single parameter. CanHandle admits
' the action only when the previous result is a WorksheetFunction. Execute parses the argument,
' calls the function on the wrapped object and returns the answer as a String result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class Bin2DecResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        'worksheetfunction
        Dim action_worksheetfunction_bin2dec = New action_worksheetfunction_bin2dec(0)
        ' Arg1 is declared as ObjectType, so the script argument is not narrowed to a number or
        ' string before it is parsed.
        Dim param1_action_worksheetfunction_bin2dec = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_bin2dec.Add(param1_action_worksheetfunction_bin2dec)
        _actions.Add(action_worksheetfunction_bin2dec)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Bin2Dec"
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
            Return "excel.bin2dec"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "bin2dec"
        End Get
    End Property



    Class action_worksheetfunction_bin2dec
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
            ' Only param1 is read. The argument goes through ScriptUtils.ParseAccessorParam before
            ' it is handed to the worksheet function object.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = owner.Bin2Dec(param1)
            ' Whatever Bin2Dec returns is wrapped as a String result, in line with ResultTypeIds,
            ' and the element is marked resolved.
            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
