' Makes ImDiv callable from scripts on an Excel worksheet-function object and returns its result
' as a string element. InitializeMetadata builds one action with two generic-object parameters,
' Arg1 and Arg2, and adds it to the inherited _actions list. At run time, CanHandle accepts the
' element only when the preceding result is a worksheet-function object. Execute then forwards
' both parsed arguments through a late-bound call. The file compiles only when Excel_Bindings is
' not defined.
#If Not Excel_Bindings Then


Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel


<Export(GetType(IElementResolver))>
Public Class ImDivResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_imdiv = New action_worksheetfunction_imdiv(0)
        ' Parameters are added in the order Arg1, Arg2, which matches the argument order Execute
        ' uses when it calls ImDiv.
        Dim action_worksheetfunction_imdiv_param1 As New ElementResolverParameter("Arg1", ObjectType.Id)
        action_worksheetfunction_imdiv.Add(action_worksheetfunction_imdiv_param1)
        Dim action_worksheetfunction_imdiv_param2 As New ElementResolverParameter("Arg2", ObjectType.Id)
        action_worksheetfunction_imdiv.Add(action_worksheetfunction_imdiv_param2)
        _actions.Add(action_worksheetfunction_imdiv)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ImDiv"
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
            Return "excel.imdiv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "imdiv"
        End Get
    End Property

    Public Class action_worksheetfunction_imdiv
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

            ' Each raw accessor parameter is converted by ScriptUtils.ParseAccessorParam before
            ' the call. Because the subject is typed Object, ImDiv is resolved at run time, and
            ' any error it raises surfaces from this call.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            Dim result = subject.ImDiv(param1, param2)

            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

#End If
