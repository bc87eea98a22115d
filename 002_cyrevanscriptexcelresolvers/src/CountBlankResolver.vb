' Exposes the CountBlank worksheet function to the script engine as a resolver that MEF can
' discover through its IElementResolver export. InitializeMetadata registers one action that takes
' a single Excel range argument. At run time the action accepts an accessor whose preceding result
' is a worksheet-function object. It calls CountBlank on that object late-bound with the parsed
' argument and stores the wrapped number back on the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class CountBlankResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' The action's constructor fixes the subject and result type ids, which match the values
        ' SubjectTypeIds and ResultTypeIds report below.
        Dim action As New action_worksheetfunction_countblank(ResolverActionAttributes.None)
        Dim param As ElementResolverParameter

        param = New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        action.Add(param)

        _actions.Add(action)
    End Sub

    Public Class action_worksheetfunction_countblank
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous link's result is checked; the argument itself is
            ' not inspected before Execute runs.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object
            Dim arg1 As Object

            subject = accessor.prev.result.Obj
            ' The argument arrives as raw accessor text in param1 and is turned into a value here.
            arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim result As Object
            ' The subject is typed Object, so this call is bound at run time, and a subject
            ' lacking a CountBlank member fails here rather than at compile time.
            result = subject.CountBlank(arg1)

            ' The raw return value is passed through DoubleType.Result before it is stored, and
            ' the accessor is flagged resolved.
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CountBlank"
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
            Return "excel.countblank"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "countblank"
        End Get
    End Property
End Class
