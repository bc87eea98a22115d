' Makes ImLog2 callable from scripts on an Excel worksheet-function object, taking one
' generic-object argument and producing a string element. A single action with parameter Arg1 is
' registered in _actions by InitializeMetadata. CanHandle matches only a preceding
' worksheet-function result, and Execute forwards the parsed argument through a late-bound call.
' The file compiles only when Excel_Bindings is undefined.
#If Not Excel_Bindings Then


Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel


<Export(GetType(IElementResolver))>
Public Class ImLog2Resolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_imlog2 = New action_worksheetfunction_imlog2(0)
        ' Arg1 is the sole parameter, and Execute passes it as the only argument to ImLog2.
        Dim action_worksheetfunction_imlog2_param1 As New ElementResolverParameter("Arg1", ObjectType.Id)
        action_worksheetfunction_imlog2.Add(action_worksheetfunction_imlog2_param1)
        _actions.Add(action_worksheetfunction_imlog2)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ImLog2"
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
            Return "excel.imlog2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "imlog2"
        End Get
    End Property

    Public Class action_worksheetfunction_imlog2
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj

            ' The raw parameter is converted with ScriptUtils.ParseAccessorParam. Because the
            ' subject is typed Object, ImLog2 is resolved at run time, and any error it raises
            ' comes out of this call.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = subject.ImLog2(param1)

            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

#End If
