' Exposes the DisplayFormulaBar flag of an application object as a boolean script element that can
' be read or set. InitializeMetadata adds one action to the inherited _actions list. CanHandle
' accepts it only when the previous element produced an application result, and Execute reads or
' writes the flag on that result's wrapped object.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class DisplayFormulaBarResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        'add actions here
        Dim action = New action_application_displayformulabar(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Class action_application_displayformulabar
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers "application" with the application subject type and the boolean result
            ' type.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' When setting, the incoming boolean goes through ScriptUtils.UndoubleQuotes
                ' before it is stored on the wrapped object.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayFormulaBar = v
                ' The result stays the previous application result, so the set returns the
                ' subject, and resolved marks the accessor as handled.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayFormulaBar
                ' When getting, the current value is wrapped by BooleanType.Result.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayFormulaBar"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displayformulabar"
        End Get
    End Property

    ''' <summary>
    ''' TypeId returns the shadowed shared Id, so the instance and the class report the same key.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayformulabar"
        End Get
    End Property

End Class
