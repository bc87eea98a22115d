' Lets scripts read or set PageFieldWrapCount on a pivot table value. The resolver declares the
' pivot table as subject and an integer as result, and it registers one parameterless action.
' CanHandle admits only a previous result typed as a pivot table. Execute checks
' accessor.isSettingValue: a write stores the integer, converted to text, and hands the pivot
' table back, while a read returns an integer result. The shared accessor carries the input value,
' the previous result and the output between the engine and the action.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PageFieldWrapCountResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_pivottable_pagefieldwrapcount

        ' Attributes are None and the action has no parameter list, so the member is written
        ' without arguments.
        action = New action_pivottable_pagefieldwrapcount(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PageFieldWrapCount"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pagefieldwrapcount"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PageFieldWrapCountResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pagefieldwrapcount"
        End Get
    End Property

    Public Class action_pivottable_pagefieldwrapcount
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' A pivot table is the only subject type accepted.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        'pv.PageFieldWrapCount: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then
                Dim nv As String
                Dim obj As Object

                ' IntegerVal is converted to text first. For example, 3 becomes "3", passes
                ' through ScriptUtils.UndoubleQuotes, and is assigned to PageFieldWrapCount
                ' through late binding.
                nv = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                obj = accessor.prev.result.Obj
                obj.PageFieldWrapCount = nv

                ' Handing back the previous result keeps the pivot table as the value of the
                ' expression after a write.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj As Object
                Dim rv As Object
                obj = accessor.prev.result.Obj
                rv = obj.PageFieldWrapCount
                ' The late-bound value is wrapped as an integer result, which matches
                ' ResultTypeIds.
                accessor.result = IntegerType.Result(rv)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class
