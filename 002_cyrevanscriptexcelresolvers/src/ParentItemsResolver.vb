' Resolves ParentItems on a pivot-field result, either as a whole or for a single index.
' InitializeMetadata registers one action and declares one parameter named Index on it. Execute
' chooses a path from the accessor's argument count. With no arguments it reads ParentItems
' directly. With one argument it parses param1 and passes it to ParentItems. Either value is
' wrapped with ObjectType.Result, so the result carries the generic object type id rather than an
' Excel-specific one. The class is exported through MEF as an IElementResolver.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class ParentItemsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_pivotfield_parentitems = New action_pivotfield_parentitems(ResolverActionAttributes.None)
        ' The Index parameter is typed as ObjectType, so the single-argument path receives
        ' whatever ScriptUtils.ParseAccessorParam produces from the script text.
        Dim p1 = New ElementResolverParameter("Index", ObjectType.Id, False)
        action_pivotfield_parentitems.Add(p1)
        _actions.Add(action_pivotfield_parentitems)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ParentItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both call forms are wrapped as ObjectType, so the result id is the same with or
            ' without an index.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.parentitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "parentitems"
        End Get
    End Property

    '====================== action_pivotfield_parentitems ==========================

    Class action_pivotfield_parentitems
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Maps from the pivot-field id to the generic object id, matching SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only pivot-field results, whichever argument form the script uses.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The zero-argument form returns ParentItems unindexed. Any argument count other than
            ' zero or one matches neither branch, so the accessor's result and resolved flag are
            ' left as they were, and the existing result is returned.
            If accessor.Has0Params Then
                Dim sub_ = accessor.prev.result.Obj
                Dim ret = sub_.ParentItems
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim sub_ = accessor.prev.result.Obj
                ' param1 is converted by ScriptUtils.ParseAccessorParam before use, so the
                ' script's argument text is never passed to ParentItems directly.
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim ret = sub_.ParentItems(p1)
                ' The indexed value is wrapped as ObjectType, the same as the unindexed form.
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
