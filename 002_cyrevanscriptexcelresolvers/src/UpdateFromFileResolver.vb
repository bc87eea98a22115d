' Adds an "UpdateFromFile" script element for Excel workbooks. MEF exports the resolver, and
' InitializeMetadata registers one parameterless workbook action. When the previous step produced
' a workbook, Execute calls UpdateFromFile on it and ends the step with an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.resolvers.Parameters

<Export(GetType(IElementResolver))>
Public Class UpdateFromFileResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "UpdateFromFile"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Workbooks are the only subject type, which matches the single action registered
            ' below.
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "excel.updatefromfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "updatefromfile"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        Dim o = New action_workbook_updatefromfile(ResolverActionAttributes.None)
        ' The action takes no parameters, so the script element is used bare.
        _actions.Add(o)
    End Sub

    Public Class action_workbook_updatefromfile
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action is chosen only when the preceding result is typed as a workbook.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' The workbook object comes from the previous element's result.
            Dim cret = accessor.prev.result.Obj

            cret.UpdateFromFile()

            ' The workbook is replaced by the empty type as this step's result, so nothing usable
            ' flows on from here.
            accessor.result = EmptyType.Result()

            ' Setting resolved marks the element as handled, and the method returns the same empty
            ' result.
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
