' Resolves the xlIMEModeDisable constant to the integer 3 for the XlIMEMode subject. The class is
' exported to MEF as an IElementResolver, and InitializeMetadata adds one Constant-flagged action.
' That action handles only parameterless uses, and its Execute puts an integer Result on the
' accessor. Because SubjectTypeIds is the XlIMEMode type id, the constant is reached through the
' element that XlIMEModeResolver returns.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlIMEModeDisableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant attribute matches its sibling constants; paired with the image key
        ' "constant".
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIMEModeDisable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlIMEModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This is a child id of excel.xlimemode; TypeId exposes the same string.
            Return "excel.xlimemode.xlimemodedisable"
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

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The ids passed here are the XlIMEMode subject and the integer result, equal to the
            ' resolver's type-id properties.
            MyBase.New("noparam", attributes, ExcelXlIMEModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action is selected only when the accessor has zero parameters.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The constant value is 3. The accessor receives the Result and is flagged resolved
            ' before that Result is returned.
            Dim result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
