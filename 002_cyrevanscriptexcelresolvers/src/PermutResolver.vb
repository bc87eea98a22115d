' Calls the Permut worksheet function from a script and returns its value as a Double element.
' InitializeMetadata builds one action and attaches two Double parameters to it before registering
' it. The action applies when the previous step produced an ExcelWorksheetFunctionType. Execute
' then parses both parameters and passes them to a late-bound Permut call on that object. Only
' calls exist, with no property assignment.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported via MEF as IElementResolver so the container can pick it up.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PermutResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_worksheetfunction_permut As New action_worksheetfunction_permut(ResolverActionAttributes.None)

        ' Arg1 is added first and Arg2 second, and Execute reads accessor.param1 and
        ' accessor.param2 in that same order. Changing the order here would swap the values passed
        ' to Permut.
        Dim param_arg1 As New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action_worksheetfunction_permut.Add(param_arg1)

        Dim param_arg2 As New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action_worksheetfunction_permut.Add(param_arg2)

        ' The action is registered only after both parameters are attached to it.
        _actions.Add(action_worksheetfunction_permut)
    End Sub

    Public Class action_worksheetfunction_permut
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Boolean

            ' The match depends solely on the previous result's TypeId, so any worksheet function
            ' object qualifies.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver,
            scope As Scope,
            context As ElementContext,
            accessor As ElementAccessor) As Object

            Dim item As Object = accessor.prev.result.Obj

            ' Each raw accessor parameter goes through ScriptUtils.ParseAccessorParam before use,
            ' and nothing here validates its range.
            Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' The parsed values are passed straight to the late-bound Permut; script arguments 4
            ' and 2, for example, go in that order, and whatever comes back becomes data.
            Dim data As Object = item.Permut(arg1, arg2)
            ' The return value is wrapped as a DoubleType result without conversion here.
            accessor.result = DoubleType.Result(data)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Permut"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.permut"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "permut"
        End Get
    End Property
End Class
