' Exposes an XML map's DataBinding property to scripts as a read-only element. MEF exports the
' class as an IElementResolver. InitializeMetadata registers one action that CanHandle restricts
' to XML map subjects, and whose Execute reads the property and wraps it as the XML data binding
' type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))>
Public Class DataBindingResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as 0; the action's name is "xmlmap", with ExcelXmlMapType as
        ' subject and ExcelXmlDataBindingType as result.
        Dim action = New action_xmlmap_databinding(0)
                _actions.Add(action)

    End Sub

    Public Class action_xmlmap_databinding
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, ExcelXmlDataBindingType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

        ' Any previous result not tagged with the XML map type id is rejected.
        If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then
          Return True
        End If
        Return False

    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

          ' There is no isSettingValue check, so Execute always reads; the object comes from the
          ' previous result in the chain.
          Dim obj = accessor.prev.result.Obj

          Dim result = obj.DataBinding

      ' Wrapping gives the binding the ExcelXmlDataBindingType id declared in ResultTypeIds.
      accessor.result = ExcelXmlDataBindingType.Result(result)
      accessor.resolved = True

          Return accessor.result

        End Function


    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DataBinding"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXmlDataBindingType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.databinding"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return DataBindingResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "databinding"
        End Get
    End Property

End Class
