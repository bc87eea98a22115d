' Exposes range.removesubtotal to scripts through a single MEF-exported resolver action. CanHandle
' accepts a previous result of range type. Execute evaluates RemoveSubtotal on that range with no
' arguments and wraps whatever comes back in a general object result. That result matches the
' ObjectType id given both to the base constructor and to ResultTypeIds.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RemoveSubtotalResolver
    Inherits AbstractExcelResolver

    'range.removesubtotal
    Public Class action_range_removesubtotal
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, _
                         ExcelRangeType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked, so CanHandle returns False for any
            ' value that is not a range.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' RemoveSubtotal is accessed without parameters, so any accessor parameters are
            ' ignored, and there is no branch for assigning a value.
            Dim v = o.RemoveSubtotal
            accessor.result = ObjectType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are registered for this action.
        Dim act_0 As New action_range_removesubtotal(CType(0, ResolverActionAttributes))
        _actions.Add(act_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RemoveSubtotal"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.removesubtotal"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "removesubtotal"
        End Get
    End Property

End Class
