' Exposes xlSelectionScope as a constant script element on the pivot-condition-scope type that
' resolves to an integer. The one nested action is added in InitializeMetadata. When CanHandle
' accepts a parameterless accessor, Execute sets the integer result on it and marks it resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The export under the IElementResolver contract lets MEF composition discover this resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlSelectionScopeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant matches the "constant" image key; the XlPivotConditionScope type resolver
        ' passes None.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSelectionScope"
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
            ' The id extends "excel.xlpivotconditionscope", the Id of the parent type resolver.
            Return "excel.xlpivotconditionscope.xlselectionscope"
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
            ' Only an accessor that reports Has0Params is handled.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute calls IntegerType.Result(0), assigns the result to the accessor, sets
            ' resolved and returns that object. Its siblings xlFieldsScope (1) and
            ' xlDataFieldScope (2) use different values under the same subject.
            Dim result As Result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
