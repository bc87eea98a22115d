Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exposes the worksheet NormSDist function, the cumulative standard normal distribution with
''' mean 0 and standard deviation 1. NormSDist(0) gives 0.5, and NormSDist(1.96) gives about
''' 0.975.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class NormSDistResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the only action this resolver registers. It gets a single double-typed parameter
    ''' before it is added to the inherited _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_worksheetfunction_normsdist = New action_worksheetfunction_normsdist(0)
        Dim param As ElementResolverParameter = Nothing
        ' The single argument is the z value; no mean or deviation is taken.
        param = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(param)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NormSDist"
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

    ''' <summary>
    ''' Shared, so the id can be read without an instance. TypeId returns this same value, so the
    ''' two cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.normsdist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "normsdist"
        End Get
    End Property
    ''' <summary>
    ''' Calls NormSDist on a worksheet function object produced by the preceding element in the
    ''' chain.
    ''' </summary>
    Public Class action_worksheetfunction_normsdist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here match SubjectTypeIds and ResultTypeIds
            ' of the enclosing resolver, so the action and resolver describe the same types.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the call only when the preceding element resolved to a worksheet function
        ''' object; a result of any other type yields False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Dim prev = accessor.prev

            If prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The subject is the object held by the previous element's result, the same result
            ' whose type CanHandle checked.
            Dim subject = accessor.prev.result.Obj
            ' Converts the raw accessor argument into the value handed straight to the late-bound
            ' call.
            Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound call on the worksheet function object; the result is wrapped as a
            ' double below.
            Dim result = subject.NormSDist(param1)
            accessor.result = DoubleType.Result(result)
            ' The element is marked resolved only after its result has been stored, and that same
            ' wrapped result is what the caller receives.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
