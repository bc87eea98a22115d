' Exposes the CountIf worksheet function to the script engine as a MEF-exported IElementResolver.
' InitializeMetadata registers one action with two arguments: a range, then a criteria value of
' the generic object type. When the previous link in an accessor chain yields a worksheet-function
' object, Execute parses both accessor parameters and calls CountIf on that object late-bound. It
' then stores the wrapped numeric result on the accessor and marks the accessor resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class CountIfResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_worksheetfunction_countif(ResolverActionAttributes.None)
        Dim param As ElementResolverParameter

        param = New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        action.Add(param)

        ' The criteria is declared with the generic object type id, so unlike the range argument
        ' any kind of value may be supplied.
        param = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(param)

        _actions.Add(action)
    End Sub

    Public Class action_worksheetfunction_countif
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Selection depends only on the previous result's type id, the same test the
            ' CountBlank action uses.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject As Object
            Dim arg1 As Object
            Dim arg2 As Object

            subject = accessor.prev.result.Obj
            ' Arguments are read positionally: param1 carries the range and param2 the criteria,
            ' matching the order they were registered above.
            arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            Dim result As Object
            ' Late-bound through Object, so the member lookup and argument conversion happen at
            ' run time on the subject.
            result = subject.CountIf(arg1, arg2)

            ' The result is wrapped by DoubleType.Result, matching ResultTypeIds.
            accessor.result = DoubleType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CountIf"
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
            Return "excel.countif"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the type id can be read either from an instance or without one.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "countif"
        End Get
    End Property
End Class
