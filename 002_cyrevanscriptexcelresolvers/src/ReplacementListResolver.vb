' Exposes the AutoCorrect ReplacementList to scripts, both as a whole and entry by entry through
' an index. InitializeMetadata declares one Index parameter on the single action, and CanHandle
' admits it only after a result typed as Excel AutoCorrect. Execute branches first on whether a
' value is being set and then on whether zero or one parameter was supplied. It calls the property
' through late binding, with or without the parsed index.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ReplacementListResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_autocorrect_replacementlist(ResolverActionAttributes.ReadWrite)
        ' The index is typed as a generic object, so any value the script supplies reaches the
        ' property after parsing, with no numeric check here.
        Dim p1 As New ElementResolverParameter("Index", ObjectType.Id, False)
        action.Add(p1)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ReplacementList"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAutoCorrectType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.replacementlist"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "replacementlist"
        End Get
    End Property

#Region " actions "

    Public Class action_autocorrect_replacementlist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            With accessor
                If .prev.result.TypeId = ExcelAutoCorrectType.Id Then Return True
                Return False
            End With
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            With accessor
                If .isSettingValue Then
                    ' The new value is made a String, with UndoubleQuotes applied, before either
                    ' branch uses it, so the index and no-index assignments receive the same text.
                    Dim v As String = ScriptUtils.UndoubleQuotes(.value.AnyVal)
                    ' With any other parameter count neither branch runs, so resolved is not set
                    ' and accessor.result is returned as it was.
                    If .Has0Params Then
                        Dim app As Object = .prev.result.Obj
                        app.ReplacementList = v
                        .result = .prev.result
                        .resolved = True
                    ElseIf .Has1Params Then
                        Dim app As Object = .prev.result.Obj
                        Dim p1 = ScriptUtils.ParseAccessorParam(.param1)
                        ' The parsed index goes into the late-bound indexed property, so only the
                        ' entry at that index is assigned.
                        app.ReplacementList(p1) = v
                        .result = .prev.result
                        .resolved = True
                    End If
                Else
                    If .Has0Params Then
                        Dim app As Object = .prev.result.Obj
                        Dim r As Object = app.ReplacementList
                        .result = ObjectType.Result(r)
                        .resolved = True
                    ElseIf .Has1Params Then
                        Dim app As Object = .prev.result.Obj
                        Dim p1 = ScriptUtils.ParseAccessorParam(.param1)
                        ' Reading with an index returns only the entry the index selects, wrapped
                        ' as an object result in the same way as the whole list.
                        Dim r As Object = app.ReplacementList(p1)
                        .result = ObjectType.Result(r)
                        .resolved = True
                    End If
                End If
            End With
            Return accessor.result
        End Function

    End Class

#End Region

End Class
