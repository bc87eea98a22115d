' Adds an "Unlist" script element for Excel list objects. It has the same shape as the other
' parameterless actions: MEF exports the resolver, InitializeMetadata registers one list-object
' action, CanHandle compares the previous result's type id, and Execute calls Unlist on that
' object. The step then ends with an empty result and is flagged as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.resolvers.Parameters

<Export(GetType(IElementResolver))>
Public Class UnlistResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Unlist"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject type must match the id that CanHandle tests below, or the action would
            ' never be chosen.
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
            Return "excel.unlist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "unlist"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()

        ' Only one action exists, with no declared parameters.
        Dim o = New action_listobject_unlist(ResolverActionAttributes.None)
        _actions.Add(o)
    End Sub

    Public Class action_listobject_unlist
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, EmptyType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, ByVal context As ElementContext, accessor As ElementAccessor) As Object
            ' The list object is taken from the previous step's result.
            Dim cret = accessor.prev.result.Obj

            cret.Unlist()

            ' The empty-type result means this element returns nothing that later steps can use.
            accessor.result = EmptyType.Result()

            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
