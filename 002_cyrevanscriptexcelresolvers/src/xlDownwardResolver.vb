' Resolves xlDownward on an ExcelXlOrientationType subject to the fixed integer -4170, wrapped by
' IntegerType.Result. The subject comes from XlOrientationResolver, so a chain of Excel, then
' XlOrientation, then xlDownward ends here with an integer. The exported class registers one
' Immutable action. Its Execute performs no lookup, so every accepted call yields the same value.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlDownwardResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is the orientation type and the result is IntegerType, mirroring
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlOrientationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As Result
            ' Example: when Has0Params is true, the accessor ends up with an IntegerType Result
            ' holding -4170, while the sibling xlUpward gives -4171.
            res = IntegerType.Result(-4170)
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
            Return "xlDownward"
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
            ' The dotted id nests this constant under excel.xlorientation, which is the
            ' XlOrientationResolver id.
            Return "excel.xlorientation.xldownward"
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
End Class
