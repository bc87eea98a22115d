' Lets scripts read or set PageFieldStyle, a string-valued member, on a pivot table value.
' InitializeMetadata registers one action with no parameters. The engine uses CanHandle to confirm
' that the preceding step yielded a pivot table, and then calls Execute. Unlike the integer
' members, the write path takes accessor.value.StrVal directly and passes it through
' ScriptUtils.UndoubleQuotes. The read path converts the reply with CStr before wrapping it as a
' string result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PageFieldStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_pivottable_pagefieldstyle

        action = New action_pivottable_pagefieldstyle(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PageFieldStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pagefieldstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PageFieldStyleResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pagefieldstyle"
        End Get
    End Property

    Public Class action_pivottable_pagefieldstyle
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The string type id passed here is what distinguishes this action's result from the
            ' integer-valued page field members.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' A previous result typed as a pivot table is the only one that passes.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        'pv.PageFieldStyle: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then
                Dim nv As String
                Dim obj As Object

                ' The text comes straight from StrVal, with no integer round-trip, before
                ' ScriptUtils.UndoubleQuotes is applied.
                nv = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                obj = accessor.prev.result.Obj
                obj.PageFieldStyle = nv

                ' An assignment evaluates to the pivot table, so further members can follow it.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj As Object
                Dim rv As Object
                obj = accessor.prev.result.Obj
                rv = obj.PageFieldStyle
                ' CStr turns the late-bound reply into a String before StringType.Result wraps it,
                ' so the result always carries the string type id.
                accessor.result = StringType.Result(CStr(rv))
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class
