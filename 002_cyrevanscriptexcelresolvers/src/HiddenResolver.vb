' Exposes the Hidden property of four Excel object kinds to scripts, for both reading and
' assigning: pivot field, range, scenario and tree-view control. InitializeMetadata registers one
' nested action per kind. Each action's CanHandle compares the TypeId of the previous element's
' result with its own subject id. Each Execute either writes the supplied value to the underlying
' object and passes the subject on, or reads Hidden and wraps it. The pivot field and scenario
' actions treat the value as a Boolean, while the range and tree-view control actions take and
' return it as a generic object.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

Imports microsoft.office.core

'*************************************************************
'* Class:   HiddenResolver
'* Package: cyrevan.script.excel.resolvers
'* Comment: Resolver for Hidden methods.
'*************************************************************

<Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class HiddenResolver

    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds four actions, one for each subject type listed in SubjectTypeIds. They sit in _actions
    ''' in this order: pivot field, range, scenario, tree-view control.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_hidden As New action_pivotfield_hidden(0)
        _actions.Add(action_pivotfield_hidden)

        Dim action_range_hidden As New action_range_hidden(0)
        _actions.Add(action_range_hidden)

        Dim action_scenario_hidden As New action_scenario_hidden(0)
        _actions.Add(action_scenario_hidden)

        Dim action_treeviewcontrol_hidden As New action_treeviewcontrol_hidden(0)
        _actions.Add(action_treeviewcontrol_hidden)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Hidden"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' A single comma-separated string of the four subject type ids, in the same order in
            ' which the actions were registered.
            Return ExcelPivotFieldType.Id & ","  _
                 & ExcelRangeType.Id & ","  _
                 & ExcelScenarioType.Id & ","  _
                 & ExcelTreeviewControlType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Both result types are listed because two actions (pivot field and scenario) return
            ' BooleanType, while the other two (range and tree-view control) return ObjectType.
            Return BooleanType.Id & ","  _
                 & ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.hidden"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "hidden"
        End Get
    End Property


    '**************************************************************
    '* Class:   HiddenResolver.action_pivotfield_hidden
    '* Package: Excel
    '* Comment: Resolver action for resolving Hidden property of pivotfield.
    '**************************************************************

    Public Class action_pivotfield_hidden

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares Boolean output; the read path below wraps its value with BooleanType to
            ' match.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Chosen only when the previous element in the chain resolved to a pivot field.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Assignment path: the incoming value is taken as BooleanVal and passed through
            ' ScriptUtils.UndoubleQuotes before it is written to Hidden.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim object_ = accessor.prev.result.Obj()
                object_.Hidden = value

                ' After an assignment the result is the subject itself, not the new value, so any
                ' step that follows in the chain still works on the same pivot field.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim object_ = accessor.prev.result.Obj()
                ' Read path: Hidden is fetched from the object and wrapped as a Boolean result.
                Dim value = object_.Hidden

                accessor.result = BooleanType.Result(value)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


    '**************************************************************
    '* Class:   HiddenResolver.action_range_hidden
    '* Package: Excel
    '* Comment: Resolver action for resolving Hidden property of range.
    '**************************************************************

    Public Class action_range_hidden

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Unlike the pivot field action, this one declares ObjectType output, so the range's
            ' Hidden value is not put into a Boolean wrapper.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Chosen only when the previous element resolved to a range.
            If accessor.prev.result.TypeId = ExcelRangeType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Uses AnyVal rather than BooleanVal, so after UndoubleQuotes the assigned value
                ' reaches Hidden in whatever form the script supplied it.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim object_ = accessor.prev.result.Obj()
                object_.Hidden = value

                ' As in the other actions, an assignment hands the range itself on as the result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim object_ = accessor.prev.result.Obj()
                Dim value = object_.Hidden

                ' Wraps the value with ObjectType, matching the output type declared in the
                ' constructor.
                accessor.result = ObjectType.Result(value)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


    '**************************************************************
    '* Class:   HiddenResolver.action_scenario_hidden
    '* Package: Excel
    '* Comment: Resolver action for resolving Hidden property of scenario.
    '**************************************************************

    Public Class action_scenario_hidden

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same shape as the pivot field action: the value is Boolean for both reading and
            ' assigning, and the match is made on the scenario id.
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, BooleanType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Chosen only when the previous element resolved to a scenario.
            If accessor.prev.result.TypeId = ExcelScenarioType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is read as BooleanVal, cleaned by UndoubleQuotes and written
                ' to the scenario's Hidden property.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim object_ = accessor.prev.result.Obj()
                object_.Hidden = value

                ' Returns the scenario itself, so the chain keeps its subject after an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim object_ = accessor.prev.result.Obj()
                Dim value = object_.Hidden

                ' Read path: wraps the scenario's Hidden value as a Boolean result.
                accessor.result = BooleanType.Result(value)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


    '**************************************************************
    '* Class:   HiddenResolver.action_treeviewcontrol_hidden
    '* Package: Excel
    '* Comment: Resolver action for resolving Hidden property of treeviewcontrol.
    '**************************************************************

    Public Class action_treeviewcontrol_hidden

        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same shape as the range action: the value is untyped (ObjectType) for both reading
            ' and assigning, and the match is made on the tree-view control id.
            MyBase.New("treeviewcontrol", attributes, ExcelTreeviewControlType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            ' Chosen only when the previous element resolved to a tree-view control.
            If accessor.prev.result.TypeId = ExcelTreeviewControlType.Id() Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Takes AnyVal through UndoubleQuotes, so the value is not forced to Boolean
                ' before it is assigned.
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim object_ = accessor.prev.result.Obj()
                object_.Hidden = value

                ' Hands the control itself on as the result of an assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim object_ = accessor.prev.result.Obj()
                Dim value = object_.Hidden

                ' The read value is wrapped with ObjectType, consistent with the ResultTypeIds
                ' entry for this subject.
                accessor.result = ObjectType.Result(value)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class


End Class
