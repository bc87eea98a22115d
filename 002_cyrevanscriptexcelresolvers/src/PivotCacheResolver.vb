' Navigates from an Excel pivot table to its pivot cache in a script access chain. The one action
' matches only when the previous result is typed as a pivot table. It reads the PivotCache member
' late-bound and wraps it in the pivot-cache script type, so later chain elements can be resolved
' against that type. There is no setting path: Execute reads whether or not the accessor is
' assigning.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIAOffice.excel

<Export(GetType(IElementResolver))>
Public Class PivotCacheResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim a_0 As New action_pivottable_pivotcache(ResolverActionAttributes.None)
        _actions.Add(a_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PivotCache"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotCacheType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.pivotcache"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pivotcache"
        End Get
    End Property

    Public Class action_pivottable_pivotcache
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)

            ' The action's subject and result ids repeat the enclosing resolver's SubjectTypeIds
            ' and ResultTypeIds, so change them together.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, ExcelPivotCacheType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            Else
                Return False
            End If

        End Function

        Public Overrides Function Execute(resolver as IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj1 As Object = accessor.prev.result.Obj
            Dim val As Object = obj1.PivotCache
            ' Wrapping with ExcelPivotCacheType gives the result the type id that the next link in
            ' the chain compares in its own CanHandle.
            accessor.result = ExcelPivotCacheType.Result( val )
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
