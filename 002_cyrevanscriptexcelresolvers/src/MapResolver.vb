' Lets a script step from an Excel XPath object to its Map member and returns that member as an
' XML map result. The exported resolver declares the XPath type as its subject and the XML map
' type as its result. It registers one nested action that does the work. The action only reads: it
' takes the previous result's object, reads Map, wraps the value and stores it on the accessor.
Imports cyrevan.script.common
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports System.ComponentModel.Composition

'''<summary> MapResolver </summary>
<Export(GetType(IElementResolver))>
Public Class MapResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_xpath_map = New action_xpath_map(0)
        _actions.Add(action_xpath_map)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Map"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXPathType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXmlMapType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.map"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "map"
        End Get
    End Property


    Public Class action_xpath_map
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xpath", attributes, ExcelXPathType.Id, ExcelXmlMapType.Id)
        End Sub

        ''' <summary>
        ''' Matches only when the previous step produced an XPath-typed result, which mirrors the
        ''' subject id handed to the base constructor.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXPathType.Id Then Return True

            Return False
        End Function

        ''' <summary>
        ''' There is no branch on isSettingValue here, so every call takes the read path. Each call
        ''' replaces accessor.result with the wrapped map and marks the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim value = obj.Map

            accessor.result = ExcelXmlMapType.Result(value)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
