' Exposes an interior object's Gradient to scripts. It wraps the value with ObjectType rather than
' a dedicated gradient type, so later steps see it under ObjectType.Id. The resolver registers one
' nested action in InitializeMetadata. Its CanHandle accepts only a preceding result whose TypeId
' is ExcelInteriorType.Id, and Execute reads Gradient from that preceding object. No value can be
' assigned through it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class GradientResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As action_interior_gradient = New action_interior_gradient(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "gradient"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Gradient"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject here is an interior, not a fill format as in the other gradient
            ' resolvers; keep this in step with the action's constructor and CanHandle.
            Return ExcelInteriorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.gradient"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Class action_interior_gradient
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj of the previous result is the interior object whose TypeId CanHandle just
            ' checked.
            Dim subject = accessor.prev.result.Obj
            Dim tv = subject.Gradient
            accessor.result = ObjectType.Result(tv)
            ' Marking resolved and returning the wrapped value leaves it available both on the
            ' accessor and to the caller.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
