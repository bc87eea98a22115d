' Resolves the xlQueryTable constant to the integer 0 for the XlImportDataAs subject. MEF exports
' the class as an IElementResolver. InitializeMetadata adds a single action with the Constant
' attribute. The action matches only parameterless uses, then writes an integer Result into the
' accessor and marks it resolved. The subject id equals XlImportDataAsResolver's result type,
' linking this constant to that element and its Excel subject.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlQueryTableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant here matches xlPivotTableReport and xlTable, the other constants under
        ' XlImportDataAs.
        Dim action As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlQueryTable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlImportDataAsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This child id extends excel.xlimportdataas; TypeId returns it unchanged.
            Return "excel.xlimportdataas.xlquerytable"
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
            ' The subject and result ids repeat SubjectTypeIds and ResultTypeIds; update them
            ' together.
            MyBase.New("noparam", attributes, ExcelXlImportDataAsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the form with no parameters is accepted here.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value is 0, handled like any other: stored on the accessor, flagged resolved,
            ' and returned.
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
