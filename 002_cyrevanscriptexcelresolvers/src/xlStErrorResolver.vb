' Resolves xlStError on the Excel constants subject to the fixed integer 4. The class is exported
' to MEF as an IElementResolver, and InitializeMetadata adds its one nested action. That action
' answers only parameterless calls, wrapping the value with IntegerType.Result and recording it on
' the accessor as resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlStErrorResolver : Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_noparam(ResolverActionAttributes.READ_ONLY)
        ' The class adds only this one READ_ONLY action.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlStError"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Kept equal to the result type id that the action constructor declares.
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
            ' TypeId also returns this key, keeping both identifiers identical.
            Return "excel.constants.xlsterror"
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
            ' Calls with parameters are declined.
            If accessor.Has0Params Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim resultValue As Result
            ' xlSingleAccounting also returns 4, so results alone cannot tell the two names apart.
            resultValue = IntegerType.Result(4)
            accessor.result = resultValue
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class


End Class
