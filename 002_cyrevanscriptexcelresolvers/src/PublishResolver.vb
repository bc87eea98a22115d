' Maps a script Publish step onto three Excel subjects: a list object, a single publish object and
' a publish-objects collection. InitializeMetadata registers one action per subject and attaches
' parameter descriptors in the order the @param tags list them, so Target and LinkSource line up
' with accessor.param1 and param2, and Create lines up with param1. Each action's CanHandle
' matches the previous result's type id. Execute parses the script arguments through
' ScriptUtils.ParseAccessorParam and calls Publish on the previous object. The actions return
' different results: a String conversion for the list object, the unchanged previous result for a
' publish object, and a new Empty result for the collection.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PublishResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' @subject: listobject
        ' @result1: String
        ' @param1: Target
        ' @param2: LinkSource
        Dim action_listobject_publish As New action_listobject_publish(Nothing)
        ' Target is declared with the object type id and LinkSource with the Boolean type id; both
        ' are attached to the action before the action itself joins _actions.
        Dim action_listobject_publish_param1__Target As New ElementResolverParameter("Target", ObjectType.Id, False)
        action_listobject_publish.Add(action_listobject_publish_param1__Target)
        Dim action_listobject_publish_param2__LinkSource As New ElementResolverParameter("LinkSource", BooleanType.Id, False)
        action_listobject_publish.Add(action_listobject_publish_param2__LinkSource)
        Me._actions.Add(action_listobject_publish)

        ' @subject: publishobject
        ' @result1: Empty
        ' @param1: Create
        Dim action_publishobject_publish As New action_publishobject_publish(Nothing)
        Dim action_publishobject_publish_param1__Create As New ElementResolverParameter("Create", ObjectType.Id, False)
        action_publishobject_publish.Add(action_publishobject_publish_param1__Create)
        Me._actions.Add(action_publishobject_publish)

        ' @subject: publishobjects
        ' @result1: Empty
        Dim action_publishobjects_publish As New action_publishobjects_publish(Nothing)
        Me._actions.Add(action_publishobjects_publish)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Publish"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListObjectType.Id & "," & ExcelPublishObjectType.Id & "," & ExcelPublishObjectsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Two ids are listed because the list-object action declares a String result, while
            ' the other two actions declare Empty.
            Return StringType.Id & "," & EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.publish"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "publish"
        End Get
    End Property

    Public Class action_listobject_publish
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Both arguments are parsed and passed on every call with no count check, unlike the
        ''' publish-object action's branching. CStr converts whatever Publish returns to String
        ''' before it is wrapped.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim result As Object = prevObj.Publish(param1, param2)
            accessor.result = StringType.Result(CStr(result))
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_publishobject_publish
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPublishObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Dispatches on argument count: no arguments calls Publish(), and one argument calls
        ''' Publish(param1). Either branch returns the previous result itself, so a chained step
        ''' keeps the same publish object as its subject. With any other count neither branch runs,
        ''' resolved is not set here, and whatever accessor.result already held is returned.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.Has0Params Then
                Dim prevObj = accessor.prev.result.Obj
                prevObj.Publish()
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim prevObj = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                prevObj.Publish(param1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_publishobjects_publish
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("publishobjects", attributes, ExcelPublishObjectsType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPublishObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Unlike the publish-object action, this one takes no arguments and returns a new Empty
        ''' result instead of passing the collection through. The step after it therefore does not
        ''' receive the collection as its subject.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevObj = accessor.prev.result.Obj
            prevObj.Publish()
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


End Class
