' Resolves the xlListConflictDiscardAllConflicts member of an ExcelXlListConflictType value to the
' integer 2. A single Hidden action accepts only parameterless access and returns a new
' IntegerType result on each call. The subject type ties it to XlListConflictResolver, whose
' Execute produces values of that type.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class xlListConflictDiscardAllConflictsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is Hidden, whereas the parent XlListConflict resolver uses Normal.
        _actions.Add(New action_noparam(ResolverActionAttributes.Hidden))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlListConflictDiscardAllConflicts"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is an integer, not a further Excel type.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' This subject is shared by the Dialog, Error and RetryAllConflicts members, which
            ' makes the four of them siblings.
            Return ExcelXlListConflictType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id follows the pattern of parent type id plus lowercased member name.
            Return "excel.xllistconflict.xllistconflictdiscardallconflicts"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlListConflictDiscardAllConflictsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' "constant" is the image key common to fixed-value members.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The constructor's subject and result ids mirror the resolver's declared ones.
            MyBase.New("noparam", attributes, ExcelXlListConflictType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the bare member form only.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each parameterless call yields an integer of 2; the link-type OLELinks member also
            ' returns 2, but its subject type differs, so the two do not collide.
            Dim result = IntegerType.Result(2)

            ' The accessor is filled in and marked resolved, then its result is returned.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
