' Lets scripts read or set PageFieldOrder on a pivot table value. The resolver names the member,
' declares the pivot table as subject and an integer as result, and registers a single
' parameterless action. CanHandle gates on the previous result's type id. Execute takes one of two
' paths depending on accessor.isSettingValue. The write path converts the integer to text before
' assigning it and returns the pivot table. The read path returns the property value as an integer
' result. Either path sets accessor.resolved to True.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PageFieldOrderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_pivottable_pagefieldorder

        ' This action is the only one registered, so every PageFieldOrder lookup on a pivot table
        ' goes through it.
        action = New action_pivottable_pagefieldorder(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PageFieldOrder"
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
            Return "excel.pagefieldorder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PageFieldOrderResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pagefieldorder"
        End Get
    End Property

    Public Class action_pivottable_pagefieldorder
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only a previous result typed as a pivot table is accepted.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        'pv.PageFieldOrder: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then
                Dim nv As String
                Dim obj As Object

                ' For example, IntegerVal 1 becomes "1" via CStr and then passes through
                ' ScriptUtils.UndoubleQuotes before the assignment.
                nv = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                obj = accessor.prev.result.Obj
                obj.PageFieldOrder = nv

                ' The pivot table remains the chain's current value after the write.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj As Object
                Dim rv As Object
                obj = accessor.prev.result.Obj
                rv = obj.PageFieldOrder
                ' The raw value from the late-bound read is wrapped as an integer-typed result.
                accessor.result = IntegerType.Result(rv)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class
