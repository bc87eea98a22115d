' Exposes a script element named Comment that reads or writes the comment of a list object, a
' defined name or a scenario, and reads the comment of a range. The class is exported through MEF
' as an IElementResolver, and InitializeMetadata fills the inherited _actions list with one nested
' action per subject type. Each action's CanHandle looks only at the type id of the previous
' element's result. Its Execute then works on that result's Obj, stores the outcome on the
' accessor and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class CommentResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the four actions in this order, each built with ResolverActionAttributes.None.
    ''' None of them gets an ElementResolverParameter, so Comment takes no arguments on any subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_listobject = New action_listobject_comment(ResolverActionAttributes.None)
        _actions.Add(action_listobject)
        Dim action_name = New action_name_comment(ResolverActionAttributes.None)
        _actions.Add(action_name)
        Dim action_range = New action_range_comment(ResolverActionAttributes.None)
        _actions.Add(action_range)
        Dim action_scenario = New action_scenario_comment(ResolverActionAttributes.None)
        _actions.Add(action_scenario)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Comment"
        End Get
    End Property
    ''' <summary>
    ''' Comma-separated ids of the four subjects, one for each action added in InitializeMetadata;
    ''' keep this list in step with the actions when one is added or removed.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id & "," & ExcelNameType.Id & "," & ExcelRangeType.Id & "," & ExcelScenarioType.Id
        End Get
    End Property
    ''' <summary>
    ''' Two result ids, because the range action yields a comment object while the list object, name
    ''' and scenario actions yield strings when reading.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id & "," + ExcelCommentType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared id that TypeId returns; Shadows hides any Id the base class declares, so code that
    ''' reaches this class through a base-typed reference does not see this value.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.comment"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "comment"
        End Get
    End Property

    ''' <summary>
    ''' Handles Comment on a list object; the name and scenario actions below repeat the same get
    ''' and set pattern for their subject types.
    ''' </summary>
    Public Class action_listobject_comment
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' Matches on the exact type id of the preceding result, so a Comment applied to a range,
        ''' name or scenario returns False here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Assignment path: the script value is taken in its string form through StrVal and
            ' passed through UndoubleQuotes before it is written to the list object.
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim listobject = accessor.prev.result.Obj
                listobject.Comment = v
                ' After a set, the result is the list object itself rather than the new text, so
                ' the accessor keeps the list object type id instead of String.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim listobject = accessor.prev.result.Obj
                Dim val = listobject.Comment
                ' A read replaces the result with a String-typed value, so whatever follows in the
                ' script works on the comment text, not on the list object.
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_name_comment
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("name", attributes, ExcelNameType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelNameType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim name = accessor.prev.result.Obj
                name.Comment = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim name = accessor.prev.result.Obj
                Dim val = name.Comment
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Read-only: Execute never checks isSettingValue, so an assignment to Comment on a range still
    ''' only reads the range's comment object and returns it.
    ''' </summary>
    Public Class action_range_comment
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelCommentType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim range = accessor.prev.result.Obj
            Dim val = range.Comment
            ' Wraps whatever range.Comment returns as an ExcelCommentType result, matching the
            ' second id in ResultTypeIds and the result type passed to the constructor.
            accessor.result = ExcelCommentType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Scenario counterpart of action_listobject_comment, with the same set branch that returns the
    ''' scenario and the same get branch that returns a String.
    ''' </summary>
    Public Class action_scenario_comment
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenarioType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim scenario = accessor.prev.result.Obj
                scenario.Comment = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim scenario = accessor.prev.result.Obj
                Dim val = scenario.Comment
                accessor.result = StringType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
