' Lets scripts both read and assign the DoubleStrikeThrough setting of a Font2 object. The class
' is exported through MEF as an IElementResolver. Its metadata pairs the Font2 subject with an
' MsoTriState result, and InitializeMetadata registers one nested action. After CanHandle confirms
' that the previous result is a Font2, Execute branches on accessor.isSettingValue. A set writes
' the script value into the property and keeps the previous result. A get wraps the current value
' as an MsoTriState result. Both paths mark the accessor resolved and return accessor.result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))>
Public Class DoubleStrikeThroughResolver
    Inherits AbstractOfficeResolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.doublestrikethrough"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return DoubleStrikeThroughResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "doublestrikethrough"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' There is one action, keyed "font2", which handles both reading and writing.
        Dim actionfont2 As New action_font2_doublestrikethrough(0)
        Me._actions.Add(actionfont2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DoubleStrikeThrough"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Class action_font2_doublestrikethrough
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check uses only the type id of the earlier step's result. accessor.prev must not
            ' be Nothing.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Which way the action runs is set by the caller through isSettingValue, not by
            ' anything in the value itself.
            If accessor.isSettingValue Then
                'set DoubleStrikeThrough value
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim targetObj As Object = accessor.prev.result.Obj
                ' The value has already gone through CStr and ScriptUtils.UndoubleQuotes, so a
                ' String is handed to this late-bound assignment. Any conversion to the property's
                ' own type happens at this assignment.
                targetObj.DoubleStrikeThrough = value
                ' A set returns the Font2 result it was applied to, not the value that was
                ' written, so a chained expression keeps working on the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get DoubleStrikeThrough value
                Dim targetObj As Object = accessor.prev.result.Obj
                Dim result As Object = targetObj.DoubleStrikeThrough
                ' The raw late-bound value goes to OfficeMsoTriStateType.Result without a cast.
                accessor.result = OfficeMsoTriStateType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
