' Gives scripts a Degrees element on an Excel worksheet-function object. It passes one Double
' argument and returns the answer as a Double. InitializeMetadata registers a single action with
' one declared parameter. The action accepts a step only when the previous result carries the
' worksheet-function type id. Execute then parses the argument from the accessor and makes the
' call through late binding on the wrapped object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DegreesResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As New action_worksheetfunction_degrees(Nothing)
        ' The argument is declared as a Double named Arg1, and Execute reads it back through
        ' accessor.param1.
        Dim param1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action1.Add(param1)

        Me._actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Degrees"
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


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.degrees"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "degrees"
        End Get
    End Property

    Public Class action_worksheetfunction_degrees
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' These type ids match the resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is tested; the argument is not examined.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj1 As Object = accessor.prev.result.Obj
            ' The parsed value goes to Degrees as its only argument, with no further conversion in
            ' this method.
            Dim a1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim obj As Object = obj1.Degrees(a1)

            ' Every call that returns is marked resolved, and its value is wrapped as a Double.
            accessor.result = DoubleType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
