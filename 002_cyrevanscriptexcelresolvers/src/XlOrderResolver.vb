' Resolves the XlOrder element of an Excel subject to a Result typed ExcelXlOrderType that carries
' no value of its own. The class is exported under the IElementResolver contract, so a MEF
' composition container can find it. InitializeMetadata registers its one parameterless action,
' and that action fills the accessor once it accepts a call. ExcelXlOrderType is the subject type
' of xlOverThenDownResolver, so a chain of Excel, then XlOrder, then xlOverThenDown ends in an
' integer.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlOrderResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The last two arguments match SubjectTypeIds and ResultTypeIds below, ExcelType in
            ' and ExcelXlOrderType out, so keep them in step if either changes.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlOrderType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As New Result()
            ' Only TypeId is set. What this Result passes on is its type, which member resolvers
            ' such as xlOverThenDownResolver take as their subject.
            res.TypeId = ExcelXlOrderType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlOrder"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlOrderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlorder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlorder"
        End Get
    End Property
End Class
