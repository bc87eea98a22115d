' Resolves the xlListConflictError member of an ExcelXlListConflictType value to the integer 3.
' Like its sibling conflict constants, it has one Hidden action that handles only parameterless
' access and ignores the resolver, scope and context. Its subject type links it to the result of
' XlListConflictResolver.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlListConflictErrorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Hidden, matching the other xlListConflict members.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlListConflictError"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is declared as an integer.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the list-conflict type produced by XlListConflictResolver.
            Return ExcelXlListConflictType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id extends the excel.xllistconflict prefix with this member's name.
            Return "excel.xllistconflict.xllistconflicterror"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared static Id.
            Return xlListConflictErrorResolver.Id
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
            ' The subject and result ids repeat the outer resolver's, so a change to one side
            ' means a change to both.
            MyBase.New("noparam", attributes, ExcelXlListConflictType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameterless use only; any arguments cause this action to decline.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Worked example: a bare access produces an integer result of 3, the same value
            ' xlLinkStatusOld gives under its own subject type.
            Dim result = IntegerType.Result(3)

            ' The result is stored on the accessor, flagged resolved and returned unchanged.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
