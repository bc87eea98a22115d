' Adds an "Unlink" script element for Excel list objects. The resolver is exported for MEF
' discovery and registers one action in InitializeMetadata. When the previous step produced a list
' object, the action calls Unlink on that object and replaces the step's result with an empty
' value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.resolvers.Parameters

<Export(GetType(IElementResolver))>
Public Class UnlinkResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Unlink"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single subject type is listed, and it matches the one action registered below.
            Return ExcelListObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Shared ReadOnly Property Id As String
        Get
            Return "excel.unlink"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "unlink"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        ' No parameters are declared, so the script element is used bare.
        Dim o = New action_listobject_unlink(ResolverActionAttributes.None)
        _actions.Add(o)
    End Sub

    Public Class action_listobject_unlink
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The type id of the preceding result is the only test; nothing else on the accessor
            ' is examined.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' The subject object comes from the previous element in the chain, not from any
            ' parameter.
            Dim cret = accessor.prev.result.Obj

            cret.Unlink()

            ' After the call the list object is no longer the result; later steps receive the
            ' empty type.
            accessor.result = EmptyType.Result()

            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
