' Maps an Insert element onto three kinds of Excel subject: characters, ranges and shape nodes.
' InitializeMetadata builds one action per subject type, each with its own parameter list, and
' SubjectTypeIds lists the same three type ids joined by commas. At run time each action's
' CanHandle checks the type of the preceding element's result, and the matching action's Execute
' calls Insert on the native object with the parsed parameters. The characters and range actions
' hand Insert's return value back as an object result, while the shape-nodes action gives an empty
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class InsertResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim charactersAction = New action_characters_insert(0)
        ' The characters action declares one string parameter, which Execute reads from param1.
        charactersAction.Add(New ElementResolverParameter("String", StringType.Id, False))
        _actions.Add(charactersAction)
        Dim rangeAction = New action_range_insert(0)
        ' Shift and CopyOrigin are declared here, but Execute decides how many to pass by checking
        ' how many parameters were actually given, so both can be left out.
        rangeAction.Add(New ElementResolverParameter("Shift", ObjectType.Id, False))
        rangeAction.Add(New ElementResolverParameter("CopyOrigin", ObjectType.Id, False))
        _actions.Add(rangeAction)
        Dim shapeNodesAction = New action_shapenodes_insert(0)
        ' Nine parameters are declared in the order Execute reads them, param1 through param9; the
        ' last four carry empty names and the generic object type.
        shapeNodesAction.Add(New ElementResolverParameter("Index", IntegerType.Id, False))
        shapeNodesAction.Add(New ElementResolverParameter("SegmentType", OfficeMsoSegmentTypeType.Id, False))
        shapeNodesAction.Add(New ElementResolverParameter("EditingType", OfficeMsoEditingTypeType.Id, False))
        shapeNodesAction.Add(New ElementResolverParameter("X1", DoubleType.Id, False))
        shapeNodesAction.Add(New ElementResolverParameter("Y1", DoubleType.Id, False))
        shapeNodesAction.Add(New ElementResolverParameter("", ObjectType.Id, False))
        shapeNodesAction.Add(New ElementResolverParameter("", ObjectType.Id, False))
        shapeNodesAction.Add(New ElementResolverParameter("", ObjectType.Id, False))
        shapeNodesAction.Add(New ElementResolverParameter("", ObjectType.Id, False))
        _actions.Add(shapeNodesAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Insert"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids form a single comma-separated string, with one id for each action
            ' registered in InitializeMetadata.
            Return ExcelCharactersType.Id & "," &
                   ExcelRangeType.Id & "," &
                   ExcelShapeNodesType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' ObjectType is the declared result here, although the shape-nodes action itself
            ' declares and returns EmptyType.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.insert"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "insert"
        End Get
    End Property

    Public Class action_characters_insert : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("characters", attributes, ExcelCharactersType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Chosen only when the previous result is typed as Excel characters; the range and
            ' shape-nodes actions test for their own types in the same way.
            If accessor.prev.result.TypeId = ExcelCharactersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim nativeSubject = accessor.prev.result.Obj
            Dim nativeParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Insert's return value is kept and wrapped as a generic object result, so the script
            ' receives whatever the native call gave back.
            Dim nativeResult = nativeSubject.Insert(nativeParam1)
            accessor.result = ObjectType.Result(nativeResult)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


    Public Class action_range_insert : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The branch is picked by how many parameters the script supplied: none calls Insert
            ' with no arguments, one passes only Shift, and two pass Shift and CopyOrigin.
            If accessor.Has0Params Then
                Dim nativeSubject = accessor.prev.result.Obj
                Dim nativeResult = nativeSubject.Insert
                accessor.result = ObjectType.Result(nativeResult)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim nativeSubject = accessor.prev.result.Obj
                Dim nativeParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim nativeResult = nativeSubject.Insert(nativeParam1)
                accessor.result = ObjectType.Result(nativeResult)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim nativeSubject = accessor.prev.result.Obj
                Dim nativeParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim nativeParam2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim nativeResult = nativeSubject.Insert(nativeParam1, nativeParam2)
                accessor.result = ObjectType.Result(nativeResult)
                accessor.resolved = True
            End If
            ' If the accessor reports none of zero, one or two parameters, no branch runs, so
            ' resolved is not set here and the accessor's existing result is returned unchanged.
            Return accessor.result
        End Function
    End Class


    Public Class action_shapenodes_insert : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Unlike the other two actions, this one declares EmptyType as its result.
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeNodesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' All nine parameters are parsed and passed positionally every time, regardless of how
            ' many the script supplied.
            Dim nativeSubject = accessor.prev.result.Obj
            Dim nativeParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim nativeParam2 = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim nativeParam3 = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim nativeParam4 = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim nativeParam5 = ScriptUtils.ParseAccessorParam(accessor.param5)
            Dim nativeParam6 = ScriptUtils.ParseAccessorParam(accessor.param6)
            Dim nativeParam7 = ScriptUtils.ParseAccessorParam(accessor.param7)
            Dim nativeParam8 = ScriptUtils.ParseAccessorParam(accessor.param8)
            Dim nativeParam9 = ScriptUtils.ParseAccessorParam(accessor.param9)
            ' Insert's return value, if any, is discarded, and the element yields an empty result
            ' that matches the type declared in the constructor.
            nativeSubject.Insert(nativeParam1, nativeParam2, nativeParam3, nativeParam4, nativeParam5, nativeParam6, nativeParam7, nativeParam8, nativeParam9)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
