' Exposes controlformat.removeitem(Index, Count) to scripts through a single MEF-exported resolver
' action. CanHandle accepts a previous result of control-format type. Execute calls RemoveItem
' with one or two parsed arguments, depending on how many the accessor holds, and passes the
' control-format object on as the result. InitializeMetadata declares Index with the integer type
' id and Count with the general object type id.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RemoveItemResolver
    Inherits AbstractExcelResolver

    'controlformat.removeitem(Index, Count)
    Public Class action_controlformat_removeitem
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, _
                         ExcelControlFormatType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        'Case 1: controlformat.removeitem(Index As Long)
            If accessor.Has1Params Then
                ' There is no zero-parameter branch. A bare removeitem, or one with more than two
                ' arguments, skips both cases, leaves resolved unset, and returns whatever
                ' accessor.result already held.
                Dim o = accessor.prev.result.Obj
                Dim Index_val = ScriptUtils.ParseAccessorParam(accessor.param1)
                
                o.RemoveItem(Index_val)
                ' The previous result is passed through rather than an empty result, so the chain
                ' keeps the control-format object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            'Case 2: controlformat.removeitem(Index As Long, Count As Long)
            ElseIf accessor.Has2Params Then
                Dim o = accessor.prev.result.Obj
                ' Index and Count are parsed from param1 and param2, in that order, before the
                ' two-argument call.
                Dim Index_val = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Count_val = ScriptUtils.ParseAccessorParam(accessor.param2)
                
                o.RemoveItem(Index_val, Count_val)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim act_0 As New action_controlformat_removeitem(CType(0, ResolverActionAttributes))
        Dim param_0 As New ElementResolverParameter("Index", IntegerType.Id, False)
        act_0.Add(param_0)
        ' Index is declared with the integer type id and Count with the general object type id.
        ' Both reach RemoveItem only after ParseAccessorParam has converted them.
        Dim param_1 As New ElementResolverParameter("Count", ObjectType.Id, False)
        act_0.Add(param_1)
        _actions.Add(act_0)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RemoveItem"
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
            Return "excel.removeitem"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "removeitem"
        End Get
    End Property

End Class
