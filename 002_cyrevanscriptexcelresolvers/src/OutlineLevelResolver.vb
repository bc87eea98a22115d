' Lets scripts read or set OutlineLevel on a range value. The resolver class publishes the
' member's name, its subject and result type ids, and its icon key, and InitializeMetadata
' registers one nested action that does the work. The engine can ask the action's CanHandle
' whether it applies, which it does only when the previous step produced a range. Execute then
' reads or writes OutlineLevel on the wrapped object and records the outcome on the shared
' accessor. A read yields a generic object result, while a write leaves the range as the current
' value so a chain can continue on it.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF Export attribute publishes the class under IElementResolver, so a composition container
''' can discover it without a direct reference.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class OutlineLevelResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_range_outlinelevel

        ' No ElementResolverParameter is added, so the member takes no arguments.
        action = New action_range_outlinelevel(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "OutlineLevel"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.outlinelevel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return OutlineLevelResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "outlinelevel"
        End Get
    End Property

    Public Class action_range_outlinelevel
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' The test looks only at the previous result's type id; a range produced by any
            ' earlier step qualifies.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        'r.OutlineLevel: property
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            If accessor.isSettingValue Then
                Dim nv As String
                Dim obj As Object

                ' The value is read through AnyVal and turned into text. For example, a script
                ' value of 2 becomes "2", goes through ScriptUtils.UndoubleQuotes, and is assigned
                ' as a string, so any numeric conversion is left to the late-bound property.
                nv = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                obj = accessor.prev.result.Obj
                obj.OutlineLevel = nv

                ' Keeping the previous result means an assignment evaluates to the range itself,
                ' not to the new level.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj As Object
                Dim rv As Object
                obj = accessor.prev.result.Obj
                rv = obj.OutlineLevel
                ' ObjectType.Result wraps whatever OutlineLevel returns without narrowing it to a
                ' number.
                accessor.result = ObjectType.Result(rv)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class
