' Exposes the NameLocal text of three kinds of objects: defined names, styles and table styles.
' InitializeMetadata registers one action per subject type. Each action's CanHandle tests only the
' type id of the previous step's result, so the subject's type selects the action. Only the name
' action writes; the style and table-style actions read the property and return it as a StringType
' result. A write returns the name object unchanged, so chaining continues on it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class NameLocalResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' There is one action per supported subject. Adding another subject type means adding its
        ' action here and adding its id to SubjectTypeIds.
        _actions.Add(New action_name_namelocal(0))
        _actions.Add(New action_style_namelocal(0))
        _actions.Add(New action_tablestyle_namelocal(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "NameLocal"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-joined list of the three subject type ids, in the same order as the actions
            ' registered in InitializeMetadata.
            Return ExcelNameType.Id + "," + ExcelStyleType.Id + "," + ExcelTableStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' All three actions produce strings, so a single result type id covers the whole
            ' resolver.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.namelocal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "namelocal"
        End Get
    End Property

    Public Class action_name_namelocal
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' This is the only action of the three with a write branch, so assignment works on
            ' names alone.
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming string is passed through ScriptUtils.UndoubleQuotes before it is
                ' assigned.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim l = accessor.prev.result.Obj
                l.NameLocal = val
                ' The name object, not the new string, becomes this step's result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim l = accessor.prev.result.Obj
                Dim rt = l.NameLocal

                accessor.result = StringType.Result(rt)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_style_namelocal
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Unlike the name action, this one has no write branch: Execute reads NameLocal whatever
        ''' isSettingValue holds.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim l = accessor.prev.result.Obj
            Dim rt = l.NameLocal

            accessor.result = StringType.Result(rt)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_tablestyle_namelocal
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Table styles get their own action because their subject type id differs from that of
            ' plain styles.
            If accessor.prev.result.TypeId = ExcelTableStyleType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' This has the same read-only behaviour as the style action, applied to table styles.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim l = accessor.prev.result.Obj
            Dim rt = l.NameLocal

            accessor.result = StringType.Result(rt)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
