' Resolves the xlListConflictDialog member of an ExcelXlListConflictType value to the integer 0.
' The action is Hidden and parameterless, and builds the result without reading scope or context.
' Its subject type is the result of XlListConflictResolver, so this member is one of the four
' conflict constants beneath it.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlListConflictDialogResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Hidden, like all the conflict constants.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlListConflictDialog"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result type is an integer.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the list-conflict type stamped by XlListConflictResolver's Execute.
            Return ExcelXlListConflictType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The id nests under the excel.xllistconflict prefix.
            Return "excel.xllistconflict.xllistconflictdialog"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlListConflictDialogResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This member uses the shared "constant" image key.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' These ids match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlListConflictType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameters make CanHandle return False.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero is a real value here: the result holds the integer 0, and the accessor is still
            ' marked resolved.
            Dim result = IntegerType.Result(0)

            ' The result is assigned before resolved is set, and the same object is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
