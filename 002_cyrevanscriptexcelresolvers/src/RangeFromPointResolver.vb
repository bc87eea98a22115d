' Finds what lies at a screen point in an Excel window through the window's RangeFromPoint and
' hands it on as a generic object. InitializeMetadata registers one action on the Window subject
' with two integer parameters, x and y. CanHandle requires the previous result to be an Excel
' window. Execute parses accessor.param1 and accessor.param2 with ScriptUtils.ParseAccessorParam,
' calls RangeFromPoint on that window object in x, y order and wraps whatever comes back with
' ObjectType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.Windows.Automation

<Export(GetType(IElementResolver))>
Public Class RangeFromPointResolver
    Inherits AbstractExcelResolver

#Region "Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim action_window_rangefrompoint As New action_window_rangefrompoint(ResolverActionAttributes.None)
        ' x is declared before y, matching Execute, which passes param1 as x and param2 as y.
        Dim param_action_window_rangefrompoint_1 As New ElementResolverParameter("x", IntegerType.Id, False)
        action_window_rangefrompoint.Add(param_action_window_rangefrompoint_1)
        Dim param_action_window_rangefrompoint_2 As New ElementResolverParameter("y", IntegerType.Id, False)
        action_window_rangefrompoint.Add(param_action_window_rangefrompoint_2)

        _actions.Add(action_window_rangefrompoint)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RangeFromPoint"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is declared as the generic object type, so later steps see only
            ' ObjectType, whatever kind of object was found at the point.
            Return ObjectType.Id
        End Get
    End Property

Public Shared ReadOnly Property Id() As String
    Get
        Return "excel.rangefrompoint"
    End Get
End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rangefrompoint"
        End Get
    End Property

#End Region

#Region "RangeFromPoint action"
    Public Class action_window_rangefrompoint
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check accepts only a window result from the previous step; the coordinates are
            ' not validated here.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj

            Dim param_action_window_rangefrompoint_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_action_window_rangefrompoint_2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' The coordinates are passed in x, y order, so swapping param1 and param2 would probe
            ' a different point.
            Dim o As Object = obj.RangeFromPoint(param_action_window_rangefrompoint_1, param_action_window_rangefrompoint_2)

            ' The returned value is wrapped without any check of its kind, in line with the
            ' ObjectType declared in ResultTypeIds.
            accessor.result = ObjectType.Result(o)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region

End Class
