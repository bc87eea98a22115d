' Exposes xlDataFieldScope as a constant script element reached from the pivot-condition-scope
' type and resolving to an integer. InitializeMetadata registers the one nested action. When
' CanHandle accepts an accessor, Execute builds the integer result, stores it on that accessor and
' marks it resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlDataFieldScopeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag, together with the "constant" image key below, sets this apart from
        ' the None-flagged type resolvers.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDataFieldScope"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotConditionScopeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' The id nests under "excel.xlpivotconditionscope", the Id of the parent type
            ' resolver.
            Return "excel.xlpivotconditionscope.xldatafieldscope"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids mirror SubjectTypeIds and ResultTypeIds and must be
            ' edited together.
            MyBase.New("noparam", attributes, ExcelXlPivotConditionScopeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An accessor that does not report Has0Params is declined.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: IntegerType.Result(2) produces the result for 2, which is stored in
            ' accessor.result, flagged resolved and returned. Among the condition-scope constants
            ' shown, xlSelectionScope uses 0, xlFieldsScope uses 1 and this one uses 2, so no two
            ' share a value.
            Dim result As Result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
