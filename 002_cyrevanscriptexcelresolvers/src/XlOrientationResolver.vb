' Resolves XlOrientation on an Excel subject to a Result that holds no value and is typed
' ExcelXlOrientationType. That type is the subject shared by the xlDownward, xlHorizontal,
' xlUpward and xlVertical resolvers. Discovery goes through the IElementResolver export, and
' InitializeMetadata adds the one action. That action's CanHandle and Execute are the whole path a
' call takes through this class.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlOrientationResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlOrientationType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The If/Return pair amounts to returning Has0Params(). When that reports false this
            ' action declines, and it is the only action InitializeMetadata adds.
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As New Result()
            res.TypeId = ExcelXlOrientationType.Id
            ' The Result is stored on the accessor before resolved is set, and the same instance
            ' is returned, so a reader of either one sees the same object.
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlOrientation"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlOrientationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlorientation"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlorientation"
        End Get
    End Property
End Class
