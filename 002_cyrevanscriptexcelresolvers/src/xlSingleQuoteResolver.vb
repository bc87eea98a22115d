' Resolves xlSingleQuote, read on the Excel constants subject, to the integer 2. The class reaches
' the engine as a MEF-exported IElementResolver, and InitializeMetadata adds its nested action.
' That action accepts only parameterless use, wraps the value with IntegerType.Result and records
' it on the accessor as resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSingleQuoteResolver : Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.READ_ONLY)
        ' The action is read-only and is the single entry this class adds to _actions.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSingleQuote"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Kept equal to the result type id given to the action constructor.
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
            Return "excel.constants.xlsinglequote"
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
            ' Only a parameterless call is handled; any other call is declined.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim resultValue As Result
            ' Shares the value 2 with xlShowValue, xlSingle, xlStrict and xlToolbarButton.
            resultValue = IntegerType.Result(2)
            accessor.result = resultValue
            accessor.resolved = True
            ' Returns the accessor's stored result, the same object the accessor now holds.
            Return accessor.result
        End Function

    End Class


End Class
