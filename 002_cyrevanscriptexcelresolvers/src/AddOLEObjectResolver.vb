' Lets scripts call AddOLEObject on an Excel shapes collection and get back a single shape. The
' resolver publishes metadata: a name, subject and result type ids, an image key, and one action
' with eleven positional parameters. The nested action does the work at run time. When a script
' step follows a value whose type id is the shapes type, CanHandle accepts it. Execute then
' unwraps the previous result's object, parses the supplied arguments, forwards them in order to
' AddOLEObject and stores the wrapped shape on the accessor; the parameter order registered in
' InitializeMetadata is the order in which arguments reach AddOLEObject, so the two must be kept
' in step.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a container that imports IElementResolver pick this class up without any
''' explicit registration in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class AddOLEObjectResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the resolver's single action and its parameter list. The eleven names are added in
    ''' the same positional order that Execute passes arguments, so param1 is ClassType and param11
    ''' is Height. Each parameter is declared with the same type id and the same False flag, so the
    ''' metadata gives every argument the same description.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act As action_shapes_addoleobject
        Dim param As IElementResolverParameter

        '.shapes
        ' CyreVanScript
        act = New action_shapes_addoleobject(ResolverActionAttributes.none)

        ' Inserting, removing or reordering an entry here changes which script argument each name
        ' describes, because Execute forwards arguments purely by position.
        param = New ElementResolverParameter("ClassType", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("Filename", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("Link", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("DisplayAsIcon", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("IconFileName", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("IconIndex", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("IconLabel", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("Left", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("Top", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("Width", ObjectType.Id, False)
        act.Add(param)

        param = New ElementResolverParameter("Height", ObjectType.Id, False)
        act.Add(param)

        ' This is the only action the resolver adds, so AddOLEObject calls from scripts go through
        ' action_shapes_addoleobject.
        _actions.Add(act)

    End Sub

    ''' <summary>
    ''' Runtime half of the resolver: it decides whether a script step applies and performs the call
    ''' against the previous step's object.
    ''' </summary>
    Public Class action_shapes_addoleobject
        Inherits ElementResolverAction

        ''' <summary>
        ''' The base constructor receives the member group "shapes" plus the subject and result type
        ''' ids, matching the outer resolver's SubjectTypeIds and ResultTypeIds.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the step only when the value produced by the previous accessor carries the
        ''' shapes type id; any other type makes this action decline. accessor.prev must be set,
        ''' since it is dereferenced without a check.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Chooses a branch by argument count, from none up to eleven, matching the eleven
        ''' registered parameters. Each branch reads the previous result's underlying object and
        ''' converts every raw accessor parameter with ScriptUtils.ParseAccessorParam. It then calls
        ''' AddOLEObject with exactly that many positional arguments, wraps the returned shape as an
        ''' ExcelShapeType result and marks the accessor resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' With no arguments AddOLEObject is called bare, leaving every option to its defaults.
            If accessor.Has0Params Then
                Dim instance = accessor.prev.result.Obj
                Dim result = instance.AddOLEObject()
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result = instance.AddOLEObject(param1)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim result = instance.AddOLEObject(param1, param2)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim result = instance.AddOLEObject(param1, param2, param3)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim result = instance.AddOLEObject(param1, param2, param3, param4)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim result = instance.AddOLEObject(param1, param2, param3, param4, param5)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim result = instance.AddOLEObject(param1, param2, param3, param4, param5, param6)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim result = instance.AddOLEObject(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                ' Eight arguments end at Left, so Top, Width and Height keep their defaults.
                Dim result = instance.AddOLEObject(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim result = instance.AddOLEObject(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim result = instance.AddOLEObject(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                ' The eleven-argument branch is the largest. A call with more arguments matches no
                ' branch, so nothing is invoked, resolved is left as it was and the accessor's
                ' existing result is returned.
                Dim instance = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim result = instance.AddOLEObject(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                ' Wrapping the raw shape in an ExcelShapeType result lets later steps in the chain
                ' match on the shape type id, just as CanHandle here matches on the shapes type
                ' id.
                accessor.result = ExcelShapeType.Result(result)
                accessor.resolved = True
            End If
            ' Returns whatever the accessor holds even when no branch ran, so callers should check
            ' resolved rather than rely on this value alone to tell whether the call happened.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Script-facing member name that this resolver answers to.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddOLEObject"
        End Get
    End Property

    ''' <summary>
    ''' Declares the shapes type as the only subject, consistent with the test in CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declares that a successful call yields one shape, the same id Execute uses to wrap the
    ''' result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the identifier can be read without an instance; TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addoleobject"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addoleobject"
        End Get
    End Property

End Class
