' Resolves xlUpward on an ExcelXlOrientationType subject to the integer -4171, one below
' xlDownward's -4170. The subject type comes from XlOrientationResolver, and xlHorizontal and
' xlVertical are the other constants on it. The exported class registers a single Immutable action
' whose Execute ignores its resolver, scope and context arguments.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlUpwardResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlOrientationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only when Has0Params is true. With no other action registered, a call for
            ' which it reports false is not handled here.
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Example: Excel, then XlOrientation, then xlUpward leaves an IntegerType Result of
            ' -4171 on the accessor.
            res = IntegerType.Result(-4171)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.Immutable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUpward"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The id extends excel.xlorientation.
            Return "excel.xlorientation.xlupward"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Same constant image key as the other fixed-value resolvers.
            Return "constant"
        End Get
    End Property
End Class
