' Makes a workbook's SaveAsXMLData call available to scripts through an element resolver exported
' under IElementResolver for MEF discovery. InitializeMetadata builds the one workbook action and
' its parameter list. The read-only properties give the resolver's name, the workbook subject type
' it accepts, the empty result type and its id. When a script reaches this element, CanHandle
' checks the preceding result. Execute then takes the wrapped workbook object, passes it the two
' parsed arguments and sets the element's result to an empty one.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SaveAsXMLDataResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim actWorkbook = New action_workbook_saveasxmldata(0)
        ' Parameters are added in the order Execute reads them: Filename from param1 and Map from
        ' param2. Keep the metadata order and the param slots in step if either changes.
        actWorkbook.Add(New ElementResolverParameter("Filename", StringType.Id, False))
        actWorkbook.Add(New ElementResolverParameter("Map", ExcelXmlMapType.Id, False))

        _actions.Add(actWorkbook)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SaveAsXMLData"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.saveasxmldata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "saveasxmldata"
        End Get
    End Property

    Public Class action_workbook_saveasxmldata
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            Dim Filename = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Map = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Whatever SaveAsXMLData returns is discarded, and the workbook is not passed on as
            ' the result.
            subject.SaveAsXMLData(Filename, Map)

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
