' Exposes SendToBack for three Excel subjects: a chart object, an OLE object and an OLE objects
' collection. It does so through three actions that differ only in the type id they match. Each
' Execute calls SendToBack on the previous result's object and wraps the return value with
' ObjectType.Result. Unlike the mail resolvers, the step therefore yields the call's return value,
' not the subject. InitializeMetadata adds the three actions in turn, none with parameters.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class SendToBackResolver : Inherits AbstractExcelResolver
    ''' <summary>
    ''' Handles a chart object subject. The base constructor gets the subject type id and
    ''' ObjectType.Id as the result type.
    ''' </summary>
    Public Class action_chartobject_sendtoback : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Each action's CanHandle tests a single type id, so at most one of the three matches a
        ''' given preceding result.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' No parameter count is checked. The call is always made without arguments, whatever the
        ''' accessor carries, and resolved is always set.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '取方法的实现对象
            Dim r = accessor.prev.result.Obj

            '调用方法
            Dim v = r.SendToBack()

            ' The step's result is whatever SendToBack returned, wrapped as a generic object, not
            ' the chart object itself.
            accessor.result = ObjectType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same behaviour as the chart object action, but matched on ExcelOLEObjectType.Id.
    ''' </summary>
    Public Class action_oleobject_sendtoback : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '取方法的实现对象
            Dim r = accessor.prev.result.Obj

            '调用方法
            Dim v = r.SendToBack()

            accessor.result = ObjectType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Applies to the collection type ExcelOLEObjectsType.Id and calls SendToBack on the collection
    ''' object itself rather than on any single member.
    ''' </summary>
    Public Class action_oleobjects_sendtoback : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            '取方法的实现对象
            Dim r = accessor.prev.result.Obj

            '调用方法
            Dim v = r.SendToBack()

            accessor.result = ObjectType.Result(v)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Each action is built with Nothing attributes and added to _actions without parameters,
    ''' consistent with the argument-free calls in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_chartobject_sendtoback As New action_chartobject_sendtoback(Nothing)
        Me._actions.Add(action_chartobject_sendtoback)

        Dim action_oleobject_sendtoback As New action_oleobject_sendtoback(Nothing)
        Me._actions.Add(action_oleobject_sendtoback)

        Dim action_oleobjects_sendtoback As New action_oleobjects_sendtoback(Nothing)
        Me._actions.Add(action_oleobjects_sendtoback)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SendToBack"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of the same three type ids that the actions' CanHandle methods
            ' test.
            Return ExcelChartObjectType.Id + "," + ExcelOLEObjectType.Id + "," + ExcelOLEObjectsType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sendtoback"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sendtoback"
        End Get
    End Property
End Class
