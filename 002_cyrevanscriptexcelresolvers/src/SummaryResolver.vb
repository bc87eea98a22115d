' Exposes a range's Summary property to scripts through a read-only resolver that MEF finds by its
' IElementResolver export. Its single action accepts only when the previous link in the chain
' produced an Excel range. It reads Summary through late binding and returns it wrapped as a
' generic object result, which is why the declared result type is ObjectType rather than an
' Excel-specific type.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class SummaryResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, and it is constructed with Nothing attributes.
        Dim [range_summary] As New action_range_summary(Nothing)
        _actions.Add([range_summary])
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Summary"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.summary"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return SummaryResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "summary"
        End Get
    End Property

    Public Class action_range_summary
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The match is made by the previous result's type id alone.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' There is no isSettingValue branch, so an assignment still reads Summary and returns
            ' it, and the range is not changed.
            Dim range As Object = accessor.prev.result.Obj
            ' This is late-bound member access on Object, so a missing member surfaces only at run
            ' time.
            Dim sum As Object = range.Summary
            accessor.result = ObjectType.Result(sum)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
