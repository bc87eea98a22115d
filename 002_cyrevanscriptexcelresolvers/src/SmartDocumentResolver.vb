' Registers a script element that reads the SmartDocument property from a workbook object and
' returns it typed as an office smart-document result. Its single action accepts only a previous
' result whose type id is ExcelWorkbookType. The class is exported through MEF as an
' IElementResolver.
Imports cyrevan.script.excel.domain
Imports cyrevan.script.common
Imports cyrevan.core.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))>
Public Class SmartDocumentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only one action is registered, and it declares no parameters. Execute never reads any
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_workbook_smartdocument As New action_workbook_smartdocument(0)
        _actions.Add(action_workbook_smartdocument)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SmartDocument"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type id comes from the shared office namespace, not the Excel domain. The
            ' action's constructor and Execute use the same type, so all three must change
            ' together.
            Return cyrevan.script.office.OfficeSmartDocumentType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.smartdocument"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "smartdocument"
        End Get
    End Property



#Region "ACTIONS"

    Class action_workbook_smartdocument
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, cyrevan.script.office.OfficeSmartDocumentType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any subject other than a workbook is rejected here.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim Subject = accessor.prev.result.Obj
            ' The property is read straight from the previous element's object, with no argument
            ' count checked. Wrapping the value with OfficeSmartDocumentType gives later elements
            ' that type id.
            Dim ReturnValue = Subject.SmartDocument
            accessor.result = cyrevan.script.office.OfficeSmartDocumentType.Result(ReturnValue)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

#End Region

End Class
