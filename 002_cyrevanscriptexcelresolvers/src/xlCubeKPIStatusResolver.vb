' Resolves xlCubeKPIStatus, read on an XlCubeFieldSubType subject without arguments, to the
' integer 8. InitializeMetadata adds a single Property-and-Tree action; its CanHandle checks
' Has0Params and its Execute wraps 8 with IntegerType.Result, stores it as the accessor's result
' and marks the accessor resolved. Among the XlCubeFieldSubType constants here, 8 sits between
' xlCubeKPIGoal at 7 and xlCubeKPITrend at 9.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlCubeKPIStatusResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property Or ResolverActionAttributes.Tree)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCubeKPIStatus"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCubeFieldSubTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built from the parent's "excel.xlcubefieldsubtype" plus ".xlcubekpistatus" as a
            ' literal, so renaming the parent Id leaves this string unchanged.
            Return "excel.xlcubefieldsubtype.xlcubekpistatus"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCubeFieldSubTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any arguments make CanHandle return False.
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' Every zero-argument access produces this same value of 8.
            result = IntegerType.Result(8)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
