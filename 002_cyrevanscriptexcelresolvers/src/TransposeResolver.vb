' Gives scripts access to the Transpose function of an Excel worksheet-function object. It passes
' one argument through and returns whatever comes back, wrapped as a generic object result.
' InitializeMetadata declares that argument as parameter Arg1 before registering the action.
' Execute then parses the accessor's first parameter and calls Transpose on the object from the
' previous accessor step. This runs once CanHandle has confirmed that the step was a
' worksheet-function result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TransposeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a_transpose As New action_worksheetfunction_transpose(Nothing)
        ' Declares the single argument as Arg1 with the object type; Execute reads it from
        ' accessor.param1.
        a_transpose.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        Me._actions.Add(a_transpose)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Transpose"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is typed only as a generic object, so later steps receive no more
            ' specific type.
            Return ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.transpose"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "transpose"
        End Get
    End Property


    Class action_worksheetfunction_transpose : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, ObjectType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as the worksheet-function subject.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no set branch: every call invokes Transpose.
            Dim src_obj = accessor.prev.result.Obj
            ' ScriptUtils.ParseAccessorParam turns the raw accessor parameter into the value given
            ' to Transpose.
            Dim param_1_expr As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim res_val As Object = src_obj.Transpose(param_1_expr)
            ' The return value is wrapped with ObjectType.Result, matching ResultTypeIds, and the
            ' accessor is marked resolved.
            accessor.result = ObjectType.Result(res_val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
