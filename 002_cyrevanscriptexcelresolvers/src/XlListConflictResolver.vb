' Resolves, on an Excel subject, a no-argument element whose value is an empty Result typed as
' ExcelXlListConflictType. The four xlListConflict integer resolvers take that type as their
' subject, so this element is the step a script passes through to reach them. A typed result is
' built once per call, and the result is recorded on the accessor.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' The MEF Export attribute publishes this class under IElementResolver for discovery by
''' composition.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlListConflictResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is Normal here, in contrast to the Hidden actions of the constants that
        ' resolve on its result type.
        _actions.Add(New action_noparam(ResolverActionAttributes.Normal))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlListConflict"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The declared result type, ExcelXlListConflictType, is also what Execute writes into
            ' Result.TypeId.
            Return ExcelXlListConflictType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id is the prefix of the conflict constants' ids, such as
            ' excel.xllistconflict.xllistconflicterror.
            Return "excel.xllistconflict"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlListConflictResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xllistconflict"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The "noparam" action name is paired with the same subject and result ids the
            ' resolver reports.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlListConflictType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Parameterless access is the only shape this action accepts.
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A fresh Result is made on every call, and only its type id is filled in.
            Dim result As New Result()
            result.TypeId = ExcelXlListConflictType.Id
            ' Setting resolved to True after storing the result tells the accessor that its value
            ' is in place.
            accessor.result = result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
