' Lets scripts read PageFields from a pivot table value, either whole or one entry by an optional
' index. InitializeMetadata registers one action and attaches an "Index" parameter typed as a
' generic object. The engine checks CanHandle, which requires a previous result typed as a pivot
' table. Execute then chooses a path by how many parameters the accessor holds. Both paths return
' the late-bound value as a generic object result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class PageFieldsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action As action_pivottable_pagefields

        action = New action_pivottable_pagefields(ResolverActionAttributes.None)
        Dim parameter As ElementResolverParameter
        ' The parameter is typed ObjectType, so its value is not narrowed to a number or a string
        ' before it is used.
        parameter = New ElementResolverParameter("Index", ObjectType.Id, False)
        ' The parameter is attached to the action before the action is registered with the
        ' resolver.
        action.Add(parameter)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "PageFields"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pagefields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return PageFieldsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "pagefields"
        End Get
    End Property

    Public Class action_pivottable_pagefields
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' The parameter count plays no part here; only the previous result's type id decides.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        'pv.PageFields[Index]: method
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            ' With no arguments, the whole PageFields value is returned.
            If accessor.Has0Params Then
                Dim obj As Object
                Dim fs As Object
                obj = accessor.prev.result.Obj
                fs = obj.PageFields
                accessor.result = ObjectType.Result(fs)
                accessor.resolved = True

            ElseIf accessor.Has1Params Then
                Dim obj As Object
                Dim fs As Object
                Dim index As Object

                obj = accessor.prev.result.Obj
                ' ScriptUtils.ParseAccessorParam produces the index value from the raw parameter.
                index = ScriptUtils.ParseAccessorParam(accessor.param1)
                fs = obj.PageFields(index)
                accessor.result = ObjectType.Result(fs)
                accessor.resolved = True

            End If

            ' If neither Has0Params nor Has1Params holds, neither branch runs, so accessor.result
            ' is returned as it was and resolved is not set here.
            Return accessor.result

        End Function

    End Class

End Class
