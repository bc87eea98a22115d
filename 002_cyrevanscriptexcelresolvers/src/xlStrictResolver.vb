' Resolves xlStrict on the Excel constants subject to the integer 2. The class is exported to MEF
' as an IElementResolver and registers one nested action in InitializeMetadata. That action
' accepts calls without parameters, wraps the value with IntegerType.Result, stores it on the
' accessor and marks it resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlStrictResolver : Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.READ_ONLY)
        ' One READ_ONLY action is all this class adds.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlStrict"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Keep this in step with the result type id in the action constructor.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlstrict"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property


    Public Class action_noparam : Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A parameter list of any length above zero is declined.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim resultValue As Result
            ' xlShowValue, xlSingleQuote, xlSingle and xlToolbarButton also return 2.
            resultValue = IntegerType.Result(2)
            accessor.result = resultValue
            accessor.resolved = True
            ' Returns what the accessor now holds, which matches what the caller reads from it.
            Return accessor.result
        End Function

    End Class


End Class
