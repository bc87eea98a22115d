' Exposes the IndentLevel property of Excel cell formats, ranges and styles to scripts for both
' reading and writing, exported through MEF as an IElementResolver. InitializeMetadata registers
' three nested actions, one for each subject type. The type id of the preceding element's result
' decides which action's CanHandle accepts the call. Each Execute branches on
' accessor.isSettingValue. A write turns the incoming value into a string, assigns it to the
' subject and passes the subject's result along. A read wraps the current IndentLevel in a result.
' The style action reads an integer input and returns integer results, where the other two use the
' generic object type.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' IndentLevel
''' 
''' example
''' 
'''     
''' 
'''     cellformat.IndentLevel
''' </summary>
<Export(GetType(IElementResolver))>
Public Class IndentLevelResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' No parameters are added to any action, because the property is accessed without arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        Dim action_cellformat_indentlevel As New action_cellformat_indentlevel(0)
        _actions.Add(action_cellformat_indentlevel)

        Dim action_range_indentlevel As New action_range_indentlevel(0)
        _actions.Add(action_range_indentlevel)

        Dim action_style_indentlevel As New action_style_indentlevel(0)
        _actions.Add(action_style_indentlevel)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "IndentLevel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' There is one id for each registered action, in the same order the actions are added.
            Return ExcelCellFormatType.Id & "," & ExcelRangeType.Id & "," & ExcelStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Two result types are listed: the cell format and range actions wrap reads as
            ' objects, while the style action wraps them as integers.
            Return ObjectType.Id & "," & IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.indentlevel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "indentlevel"
        End Get
    End Property


    Public Class action_cellformat_indentlevel
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' The declared result type is ObjectType, matching the ObjectType.Result wrap in the
            ' read branch of Execute.
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The same accessor serves both a write and a read; isSettingValue picks the branch.
            If accessor.isSettingValue Then

                ' AnyVal is converted with CStr and then passed through
                ' ScriptUtils.UndoubleQuotes. The resulting string is assigned through late
                ' binding, so any conversion to the property's own type happens at run time.
                Dim strValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim subject As Object = accessor.prev.result.Obj
                subject.IndentLevel = strValue
                ' A write yields the previous result, which is the subject itself, not the value
                ' just written.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim subject As Object = accessor.prev.result.Obj
                ' The read is a late-bound property get, so the value's run-time type is whatever
                ' the subject returns.
                Dim value As Object = subject.IndentLevel
                ' The value is wrapped as an object result with no conversion, so callers get the
                ' raw value.
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_range_indentlevel
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' This mirrors the cell format action with the range type id. Its write and read
            ' branches are the same apart from the subject type.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then

                Dim strValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim subject As Object = accessor.prev.result.Obj
                ' As with cell formats, a string is assigned and the conversion to the property's
                ' type is left to late binding at run time.
                subject.IndentLevel = strValue
                ' Returning the previous result keeps the range as the current result after the
                ' write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim subject As Object = accessor.prev.result.Obj
                Dim value As Object = subject.IndentLevel
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_style_indentlevel
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Unlike the other two actions, the declared result type is IntegerType rather than
            ' ObjectType.
            MyBase.New("style", attributes, ExcelStyleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            If accessor.isSettingValue Then

                ' IntegerVal is read instead of AnyVal. For example, an integer 2 becomes "2"
                ' through CStr, then goes through ScriptUtils.UndoubleQuotes before it is
                ' assigned.
                Dim strValue As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim subject As Object = accessor.prev.result.Obj
                subject.IndentLevel = strValue
                ' As in the other actions, a write yields the style itself rather than the new
                ' indent level.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim subject As Object = accessor.prev.result.Obj
                Dim value As Object = subject.IndentLevel
                ' The read value is wrapped with IntegerType.Result, matching the integer result
                ' type declared in the constructor.
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
