' Makes ImLn callable from scripts on an Excel worksheet-function object, taking one
' generic-object argument and returning a string element. One action carrying parameter Arg1 is
' registered in _actions during InitializeMetadata. CanHandle matches only a preceding
' worksheet-function result, after which Execute forwards the parsed argument late-bound. The file
' compiles only when Excel_Bindings is undefined.
#If Not Excel_Bindings Then


Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel


<Export(GetType(IElementResolver))>
Public Class ImLnResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_imln = New action_worksheetfunction_imln(0)
        ' Arg1 is the only parameter, and Execute passes it as the sole argument of ImLn.
        Dim action_worksheetfunction_imln_param1 As New ElementResolverParameter("Arg1", ObjectType.Id)
        action_worksheetfunction_imln.Add(action_worksheetfunction_imln_param1)
        _actions.Add(action_worksheetfunction_imln)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ImLn"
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
            Return "excel.imln"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "imln"
        End Get
    End Property

    Public Class action_worksheetfunction_imln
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

            ' ScriptUtils.ParseAccessorParam converts the raw parameter first. The call on the
            ' Object-typed subject is late-bound, so a missing member or bad argument fails here
            ' at run time.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result = subject.ImLn(param1)

            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

#End If
