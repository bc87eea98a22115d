' Lets a script read the signature set of an Excel workbook. A single read-only action matches
' when the previous step's result is a workbook. It returns the workbook's Signatures object
' wrapped as an Office signature set type. That type comes from the office namespace imported
' here, not from the Excel types.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class SignaturesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()


        Dim action_workbook_signatures = New action_workbook_signatures(0)

        _actions.Add(action_workbook_signatures)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Signatures"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type belongs to the office namespace, so a step after this one sees an
            ' Office type id, not an Excel one.
            Return OfficeSignatureSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.signatures"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "signatures"
        End Get
    End Property


    Public Class action_workbook_signatures
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)

            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, OfficeSignatureSetType.Id)

        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean


            If (accessor.prev.result.TypeId = ExcelWorkbookType.Id) Then
                Return True
            End If

            Return False
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            ' Execute has no setter branch; it reads on every call and marks the accessor
            ' resolved.
            Dim this = accessor.prev.result.Obj

            Dim result_raw = this.Signatures
            accessor.result = OfficeSignatureSetType.Result(result_raw)
            accessor.resolved = True

            Return accessor.result
        End Function


    End Class ' action_workbook_signatures

End Class ' SignaturesResovler
