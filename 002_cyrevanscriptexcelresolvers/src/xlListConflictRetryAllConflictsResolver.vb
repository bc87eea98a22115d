' Resolves the xlListConflictRetryAllConflicts member of an ExcelXlListConflictType value to the
' integer 1. The value is fixed and the inputs to Execute are not read, so every accepted call
' returns the same number. It is one of four siblings resolving on the type that
' XlListConflictResolver yields.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlListConflictRetryAllConflictsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This Hidden action follows the same choice as the other conflict constants.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlListConflictRetryAllConflicts"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Execute returns an integer result, as declared here.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Sharing this subject with the other conflict members places all of them under the
            ' same parent value.
            Return ExcelXlListConflictType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The parent type's id, followed by the lowercased member name.
            Return "excel.xllistconflict.xllistconflictretryallconflicts"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlListConflictRetryAllConflictsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The "constant" image key is shared across these resolvers.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The action's subject and result ids correspond to the resolver's declared ones.
            MyBase.New("noparam", attributes, ExcelXlListConflictType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action claims the access only when no parameters are given.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' For example, each parameterless access yields an integer of 1; xlLinkTypeExcelLinks
            ' also returns 1, but on the link-type subject.
            Dim result = IntegerType.Result(1)

            ' The accessor's result and resolved flag are set before the result is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
