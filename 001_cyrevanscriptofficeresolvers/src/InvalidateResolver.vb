' Exposes ribbon invalidation as a script element. The nested action accepts a step whose previous
' result carries the IRibbonUI type id, calls Invalidate on the wrapped object, and stores the
' shared EmptyType result on the accessor. InitializeMetadata registers that one action in the
' inherited _actions list. The descriptive properties report the same subject and result type ids
' the action was built with.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under IElementResolver, so a composition container can discover the
''' resolver without a direct reference to it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class InvalidateResolver
    Inherits AbstractOfficeResolver

    Public Class action_iribbonui_invalidate
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iribbonui", attributes, OfficeIRibbonUIType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Precondition: accessor.prev and its result must be set, because both are
            ' dereferenced before the id comparison.
            If (accessor.prev.result.TypeId = OfficeIRibbonUIType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As common.Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            ' Execute does no type check of its own, so it relies on CanHandle having accepted
            ' this accessor first.
            obj.Invalidate()
            accessor.result = EmptyType.Result

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_iribbonui_invalidate(Nothing)
        _actions.Add(action)

    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Invalidate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeIRibbonUIType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "office.invalidate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return InvalidateResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "invalidate"
        End Get
    End Property
End Class
