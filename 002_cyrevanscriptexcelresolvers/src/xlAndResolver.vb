' Exposes xlAnd as a member of the XlAutoFilterOperator group. It is applied without arguments to
' a subject of type ExcelXlAutoFilterOperatorType and resolves to the integer 1. MEF exports the
' class as an IElementResolver, and InitializeMetadata registers its one action. That action's
' Execute writes an IntegerType result into the accessor and marks the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlAndResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is registered with the Hide flag, unlike the group resolver, which uses None.
        Dim def As New action_noparam(ResolverActionAttributes.Hide)
        _actions.Add(def)

    End Sub

    Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the operator group id and the result is IntegerType.Id, the same pair
            ' reported by SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlAutoFilterOperatorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, _
                          ByVal scope As cyrevan.script.common.Scope, _
                          ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' If any argument is supplied, this returns False and the action is not used.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, _
                         ByVal scope As cyrevan.script.common.Scope, _
                         ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Object

            ' The value 1 is fixed; resolver, scope and context are not consulted.
            Dim r As Result = IntegerType.Result(1)
            accessor.result = r

            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

#Region "Meta"
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAnd"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlAutoFilterOperatorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The group id "excel.xlautofilteroperator" plus ".xland" ties this member to its
            ' group.
            Return "excel.xlautofilteroperator.xland"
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

#End Region 'Meta

    Public Sub New()
        MyBase.New()
    End Sub

End Class
