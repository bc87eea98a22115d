' Reads SolveOrder from an Excel calculated member and returns it as an IntegerType result.
' InitializeMetadata registers one nested action. CanHandle accepts that action only when the
' previous step's result has the calculated-member type id. Execute then reads o.SolveOrder, wraps
' it and marks the step resolved. Only the read path exists, since isSettingValue is never
' checked, so assignment is not handled by this class. It is exported through MEF as an
' IElementResolver.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SolveOrderResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_calculatedmember_solveorder(ResolverActionAttributes.None)
        Me._actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SolveOrder"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' There is a single subject type, so no comma-separated list is needed here.
            Return ExcelCalculatedMemberType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.solveorder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "solveorder"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_calculatedmember_solveorder
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is an exact match on the predecessor's type id; no other subject is accepted.
            If accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' Execute relies on CanHandle having matched Obj as a calculated member by type id.
            Dim value = o.SolveOrder
            ' The value is passed to IntegerType.Result exactly as read, with no range check.
            accessor.result = cyrevan.script.common.IntegerType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
