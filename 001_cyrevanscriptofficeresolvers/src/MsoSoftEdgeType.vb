' Exposes an Office subject's MsoSoftEdgeType group as a script element, exported through MEF as
' an IElementResolver. One parameterless action yields a Result typed
' OfficeMsoSoftEdgeTypeType.Id. The soft-edge constant resolvers take that id as their subject
' type, so evaluation steps from Office to this group and then to one integer constant.
Imports System.ComponentModel.Composition
Imports cyrevan
Imports cyrevan.script.common
Imports UIAWinForms


<Export(GetType(IElementResolver))> _
Public Class MsoSoftEdgeTypeResolver
    Inherits AbstractOfficeResolver


    Protected Overrides Sub InitializeMetadata()
        ' Attribute value 0 here differs from the 128 used by the constant resolvers. No other
        ' action is registered, so only zero-parameter access resolves.
        Dim a As New action_noparam(0) : _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "MsoSoftEdgeType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeMsoSoftEdgeTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.msosoftedgetype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The group has its own image key, while every soft-edge constant resolver shares the
            ' key "constant".
            Return "msosoftedgetype"
        End Get
    End Property


    Class action_noparam : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, OfficeType.Id, OfficeMsoSoftEdgeTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object

            Dim r As New Result
            r.TypeId = OfficeMsoSoftEdgeTypeType.Id
            accessor.result = r

            ' The same Result is both stored on the accessor and returned, so a caller reading
            ' either one sees the same object.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
