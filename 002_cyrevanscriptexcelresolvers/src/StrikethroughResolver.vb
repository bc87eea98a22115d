' Gives scripts read and write access to the Strikethrough property of a font object reached
' earlier in the accessor chain. The single registered action accepts only a previous result of
' the font type. Execute either assigns the incoming value and passes the font result on, or reads
' the property and wraps it as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class StrikethroughResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

#Region "initialize actions"
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_font_strikethrough(Nothing)
        _actions.Add(action)
    End Sub
#End Region

#Region "actions"
    Public Class action_font_strikethrough
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The declared result type is ObjectType rather than a boolean type, matching
            ' ResultTypeIds, so readers get the property value without conversion at this layer.
            MyBase.New("font", attributes, ExcelFontType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFontType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is used here, so whatever value the script supplies is assigned after
                ' ScriptUtils.UndoubleQuotes, with no boolean coercion in this code.
                Dim val1 = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim prevResult = accessor.prev.result.Obj
                prevResult.Strikethrough = val1
                ' Returning the previous result keeps the chain on the same font object after a
                ' write, instead of on the value that was assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prevResult = accessor.prev.result.Obj
                Dim val = prevResult.Strikethrough
                ' The getter wraps the raw property value with ObjectType.Result, so its type id
                ' is the generic object id.
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

#End Region

#Region "Metadata"
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Strikethrough"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelFontType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.strikethrough"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "strikethrough"
        End Get
    End Property
#End Region

End Class
