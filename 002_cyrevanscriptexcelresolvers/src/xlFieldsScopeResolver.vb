' Exposes xlFieldsScope as a constant script element on the pivot-condition-scope type whose
' result is an integer. InitializeMetadata registers the one nested action. CanHandle accepts a
' parameterless accessor, and Execute puts the integer result on the accessor and marks it
' resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF export under IElementResolver is what lets composition pick this resolver up.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFieldsScopeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The Constant flag pairs with the "constant" image key; the parent type resolver uses
        ' None.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlFieldsScope"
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
            ' The id extends "excel.xlpivotconditionscope", linking this constant to its parent
            ' type.
            Return "excel.xlpivotconditionscope.xlfieldsscope"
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
            ' The ids follow SubjectTypeIds and ResultTypeIds above and must stay consistent with
            ' them.
            MyBase.New("noparam", attributes, ExcelXlPivotConditionScopeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any accessor that does not report Has0Params falls through to False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: IntegerType.Result(1) yields the result for 1, which is assigned,
            ' flagged resolved and returned. xlPivotCellPivotItem returns 1 too, but under the
            ' pivot-cell-type subject.
            Dim result As Result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
