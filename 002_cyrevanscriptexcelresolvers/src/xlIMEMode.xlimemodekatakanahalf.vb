' Resolves the xlIMEModeKatakanaHalf constant to the integer 6 when applied to the XlIMEMode type.
' The class is exported via MEF as an IElementResolver. InitializeMetadata registers one action
' with the Constant attribute. That action handles only uses without parameters, then writes an
' integer Result into the accessor and sets resolved. Its subject id matches the result type of
' XlIMEModeResolver, which connects this constant to the Excel path.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlIMEModeKatakanaHalfResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registered as Constant, like the other values grouped under XlIMEMode.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlIMEModeKatakanaHalf"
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
            ' The id extends excel.xlimemode with this constant's lowercase name; TypeId returns
            ' it.
            Return "excel.xlimemode.xlimemodekatakanahalf"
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
            ' The XlIMEMode subject and integer result repeat the resolver's type-id properties
            ' and must stay equal to them.
            MyBase.New("noparam", attributes, ExcelXlIMEModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter list causes False, so only the bare constant resolves.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The integer is 6. It is placed on the accessor, the accessor is flagged resolved,
            ' and the same Result is returned.
            Dim result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
