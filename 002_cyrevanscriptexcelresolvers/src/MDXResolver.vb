' Exposes the MDX member of Excel pivot tables and ranges to the script engine as a resolver named
' "MDX". The class is exported through MEF as an IElementResolver, and InitializeMetadata
' registers two nested actions in _actions, one for each subject type. When a script element
' follows a pivot table or a range, the matching action's CanHandle accepts it by the previous
' result's TypeId. Its Execute then reads MDX from that object and stores it on the accessor as a
' string result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class MDXResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Both actions are built with Nothing attributes and get no parameters added, so MDX is
        ' always read with no arguments.
        Dim action1 As New action_pivottable_mdx(Nothing)
        _actions.Add(action1)
        Dim action3 As New action_range_mdx(Nothing)
        _actions.Add(action3)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "MDX"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The two subject ids are joined with a comma, so the resolver is listed for either
            ' type; each id listed here has its own nested action below.
            Return ExcelPivotTableType.Id + "," + ExcelRangeType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.mdx"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "mdx"
        End Get
    End Property

    Public Class action_pivottable_mdx
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when the preceding element's result carries the pivot-table type id; a
            ' range result is left to action_range_mdx.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            Dim owner = accessor.prev.result.Obj


            ' The call is made on whatever object the previous result holds. The value is wrapped
            ' with StringType.Result and the accessor is marked resolved, so the chain continues
            ' from this string.
            Dim objResult = owner.MDX()

            accessor.result = StringType.Result(objResult)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class
    Public Class action_range_mdx
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, StringType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Same test as the pivot-table action, but against the range type id.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object


            Dim owner = accessor.prev.result.Obj


            Dim objResult = owner.MDX()

            accessor.result = StringType.Result(objResult)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
