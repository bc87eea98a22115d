' Lets scripts read or set PageBreak on a range value through the script engine.
' InitializeMetadata registers one parameterless action whose constructor ties the range subject
' type to the integer result type. CanHandle accepts only a previous result with the range type
' id. Execute then either writes the property, keeping the range as the result, or reads it into
' an integer result. The accessor object passed into both calls carries the input value, the
' previous result and the output.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PageBreakResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_range_pagebreak

        ' Attributes are None, and no parameters are added, so PageBreak is used as a bare member.
        action = New action_range_pagebreak(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PageBreak"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pagebreak"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PageBreakResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pagebreak"
        End Get
    End Property

    Public Class action_range_pagebreak
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' A range-typed previous result is the only case that passes.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        'r.PageBreak: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then
                Dim nv As String
                Dim obj As Object

                ' The value goes integer to string before the assignment. For example, IntegerVal
                ' -4105 becomes "-4105" and is then passed through ScriptUtils.UndoubleQuotes. The
                ' late-bound property receives that text.
                nv = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                obj = accessor.prev.result.Obj
                obj.PageBreak = nv

                ' Returning the previous result lets a further member follow on the same range
                ' after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj As Object
                Dim rv As Object
                obj = accessor.prev.result.Obj
                ' This is a late-bound read on the wrapped object, resolved by name at run time.
                rv = obj.PageBreak
                ' The result is tagged with the integer type, which matches ResultTypeIds.
                accessor.result = IntegerType.Result(rv)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class
