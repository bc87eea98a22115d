' Declares xlSet as a constant of the XlCubeFieldType type that evaluates to the integer 3
' whenever it is read with no arguments. Its one action, flagged Property and Tree, is created in
' InitializeMetadata; CanHandle passes only when Has0Params is True, and Execute sets the integer
' result on the accessor, marks it resolved and returns that same object. xlCubeSet on
' XlCubeFieldSubType also yields 3.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class xlSetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the resolver's sole action, so any access with arguments finds nothing to run in
        ' this class.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Property Or ResolverActionAttributes.Tree)
        _actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlCubeFieldTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcubefieldtype.xlset"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shares the "constant" image key with the other value resolvers.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlCubeFieldTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result As Result
            ' The literal 3 is returned unchanged on each call.
            result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
