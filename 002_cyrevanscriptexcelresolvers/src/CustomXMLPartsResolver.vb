' Exposes a workbook's CustomXMLParts property as a read-only script element. The result is
' wrapped in the Office custom XML parts type rather than an Excel-specific one. MEF exports the
' class as an IElementResolver. InitializeMetadata registers one action whose CanHandle gates on
' the subject type and whose Execute reads the property.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class CustomXMLPartsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action is registered with 0 as its attributes; the subject is the workbook type and
        ' the result is OfficeCustomXMLPartsType.
        Dim action = New action_workbook_customxmlparts(0)
                _actions.Add(action)

    End Sub

    Public Class action_workbook_customxmlparts
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, OfficeCustomXMLPartsType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

        ' The check is an exact match on the previous result's type id; any non-workbook subject
        ' returns False.
        If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
          Return True
        End If
        Return False

    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

          ' The workbook object is taken from the previous result. The property is only read, so
          ' there is no isSettingValue branch.
          Dim obj = accessor.prev.result.Obj

          Dim result = obj.CustomXMLParts

      ' Wrapping with OfficeCustomXMLPartsType gives the result that type id, the same one
      ' declared in ResultTypeIds below.
      accessor.result = OfficeCustomXMLPartsType.Result(result)
      accessor.resolved = True

          Return accessor.result

        End Function


    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CustomXMLParts"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeCustomXMLPartsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base class member of the same name; TypeId returns this value.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.customxmlparts"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CustomXMLPartsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "customxmlparts"
        End Get
    End Property

End Class
