' Resolves the constant xlCreatorCode, attached to the creator subject type, to one fixed integer.
' The class is exported through MEF and adds a single Constant action. That action accepts only
' argument-free uses. When accepted, it wraps the literal in an IntegerType result, stores it on
' the accessor and flags it resolved.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))>
Public Class xlCreatorCodeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant flag: the action's output does not depend on scope, context or arguments.
        Dim act As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCreatorCode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the creator type, which XlCreatorResolver yields, so this constant is
            ' looked up within that group.
            Return ExcelXlCreatorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is excel.xlcreator plus the lowercased constant name.
            Return "excel.xlcreator.xlcreatorcode"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCreatorType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only when accessor.Has0Params is true.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' 1480803660 is within Integer's range, whose maximum is 2147483647, so the assignment
            ' does not overflow.
            Dim Value As Integer = 1480803660

            res = cyrevan.script.common.IntegerType.Result(Value)
            accessor.result = res
            ' Setting result before resolved keeps the accessor from ever being flagged resolved
            ' without a result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
