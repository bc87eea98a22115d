' Exposes the MacroType member of a previously resolved Excel name object as a script step that
' can be read or assigned. InitializeMetadata registers one action. CanHandle accepts that action
' only for name results, and Execute then reads or writes the property through late binding on
' accessor.prev.result.Obj. The Export attribute lets MEF discover the class as an
' IElementResolver.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MacroTypeResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        Dim a_name_macrotype = New action_name_macrotype(0)
        _actions.Add(a_name_macrotype)

    End Sub


    Public Class action_name_macrotype
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, ExcelXlXLMMacroTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the preceding step produced an ExcelNameType result, which matches
            ' what SubjectTypeIds reports.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function [Execute](ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment, the value is forced to a string with CStr and passed through
            ' ScriptUtils.UndoubleQuotes before it is set. The result stays the previous name
            ' result, so the chain continues from the name object rather than from the macro type.
            If accessor.isSettingValue Then
                Dim strMacroType As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim prev As Object = accessor.prev.result.Obj
                prev.MacroType = strMacroType
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim prev As Object = accessor.prev.result.Obj
                ' Late-bound read. If the object has no MacroType member, VB raises
                ' MissingMemberException at run time.
                Dim obj As Object = prev.MacroType
                accessor.result = ExcelXlXLMMacroTypeType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MacroType"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelNameType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlXLMMacroTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.macrotype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "macrotype"
        End Get
    End Property

End Class
