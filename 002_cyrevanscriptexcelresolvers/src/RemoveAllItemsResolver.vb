' Exposes controlformat.removeallitems to scripts through a resolver exported to MEF as an
' IElementResolver. Its single action is selected when the previous element's result is a
' control-format object. Execute calls RemoveAllItems on that object and yields an empty result,
' matching the control-format subject and empty result type declared in the metadata properties.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RemoveAllItemsResolver
    Inherits AbstractExcelResolver

    'controlformat.removeallitems
    Public Class action_controlformat_removeallitems
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, _
                         ExcelControlFormatType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the previous result; the parameter count
            ' is not checked.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' RemoveAllItems is called with no arguments, so any parameters on the accessor are
            ' ignored and an empty result is produced.
            Dim o = accessor.prev.result.Obj
            o.RemoveAllItems()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        ' No parameters are registered, in line with the argument-less call in Execute.
        Dim act_0 As New action_controlformat_removeallitems(CType(0, ResolverActionAttributes))
        _actions.Add(act_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RemoveAllItems"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelControlFormatType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.removeallitems"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "removeallitems"
        End Get
    End Property

End Class
