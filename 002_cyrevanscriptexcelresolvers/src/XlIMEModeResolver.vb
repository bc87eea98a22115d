' Exposes the XlIMEMode element to scripts whose subject is the Excel type, and hands back a
' Result tagged with the XlIMEMode type id. MEF finds the class through its IElementResolver
' export. The host then matches it by Name, TypeId and the subject and result type ids, and runs
' the single action that InitializeMetadata adds. Each xlIMEMode constant resolver takes this
' result type as its subject, so this element is the step between Excel and those constants.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class XlIMEModeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The attribute here is None, while the constant resolvers under this type register their
        ' actions with Constant and return integers.
        Dim action As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlIMEMode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlIMEModeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The dotted id is the prefix that every xlIMEMode constant id extends; TypeId returns
            ' this same string.
            Return "excel.xlimemode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlimemode"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here repeat SubjectTypeIds and ResultTypeIds
            ' above, so change both places together.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlIMEModeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when the accessor reports no parameters; any argument list leaves
            ' this action unmatched.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is filled in, so the object marks the XlIMEMode type rather than a
            ' number.
            Dim result = New Result()
            result.TypeId = ExcelXlIMEModeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
