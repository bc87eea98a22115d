Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SaveDataSourceDefinitionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim actXmlMap = New action_xmlmap_savedatasourcedefinition(0)
        _actions.Add(actXmlMap)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SaveDataSourceDefinition"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.savedatasourcedefinition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "savedatasourcedefinition"
        End Get
    End Property

    Public Class action_xmlmap_savedatasourcedefinition
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' When assigning, the boolean from accessor.value is passed through UndoubleQuotes,
            ' stored on the map, and the map result is passed on. When reading, the current flag
            ' is returned wrapped as a boolean result.
            If accessor.isSettingValue Then
                Dim result = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim subject = accessor.prev.result.Obj
                subject.SaveDataSourceDefinition = result
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject = accessor.prev.result.Obj
                Dim result = subject.SaveDataSourceDefinition
                accessor.result = BooleanType.Result(result)
                ' Both branches set resolved, so no input state leaves it unset here.
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
