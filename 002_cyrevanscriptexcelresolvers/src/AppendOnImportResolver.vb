' Lets scripts read and write an XML map's AppendOnImport flag, exported through MEF as an
' IElementResolver. Its single registered action accepts only when the preceding element resolved
' to an XML map. It then either assigns the flag through late binding or returns the current value
' wrapped as a Boolean result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class AppendOnImportResolver
    Inherits AbstractExcelResolver

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.appendonimport"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as 0, and the action is stored in the inherited _actions list as
        ' this resolver's only action.
        Dim a_appendonimport As New action_xmlmap_appendonimport(0)
        _actions.Add(a_appendonimport)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AppendOnImport"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXmlMapType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "appendonimport"
        End Get
    End Property

    Public Class action_xmlmap_appendonimport
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("xmlmap", attributes, ExcelXmlMapType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The gate checks only the previous result's type id, not the object itself.
            If accessor.prev.result.TypeId = ExcelXmlMapType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The incoming Boolean is first turned into text, so True becomes "True", and that
                ' string is what the late-bound assignment receives.
                Dim v As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj
                obj.AppendOnImport = v
                ' Setting returns the XML map result unchanged, so a set evaluates to the map
                ' rather than to the flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.AppendOnImport
                ' Reading passes the late-bound value to BooleanType.Result, giving the next
                ' element a Boolean-typed result.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
