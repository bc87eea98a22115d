' Makes a pivot table's CreateCubeFile call available as a script element. InitializeMetadata
' registers one action with five named parameters. The nested action accepts the call when the
' preceding element yielded a pivot table. It then forwards the script arguments to that object's
' CreateCubeFile and wraps the returned value as a string result. The resolver's properties supply
' the name, subject type, result type and identifier used to match and display the element.
Imports cyrevan.script.common

''' <summary>
''' The MEF export attribute lets a composition container discover this class as an IElementResolver
''' without explicit registration.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CreateCubeFileResolver
    Inherits AbstractExcelResolver


    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()

        Dim action As action_pivottable_createcubefile

        ' [Pivottable] CreateCubeFile()
        '
        '   Creates a cube file that you can share with other users.
        action = New action_pivottable_createcubefile(ResolverActionAttributes.None)
        ' Parameters are declared in the same order in which Execute passes param1 through param5,
        ' so reordering them alone would pair the documented names with the wrong positional
        ' arguments.
        action.Add(New ElementResolverParameter("File", StringType.Id, False))
        action.Add(New ElementResolverParameter("Measures", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Levels", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Members", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Properties", ObjectType.Id, False))
        ' The action takes effect only once it is added to _actions, the list inherited from the
        ' base resolver.
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreateCubeFile"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.StringType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared so the identifier can be read without an instance; TypeId returns the same string, so
    ''' the static and instance ids stay equal.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.createcubefile"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "createcubefile"
        End Get
    End Property


    Public Class action_pivottable_createcubefile
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result types given here match the outer resolver's SubjectTypeIds
            ' and ResultTypeIds.
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, cyrevan.script.common.StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Accepts the call only when the previous element in the chain evaluated to a pivot
            ' table; any other result type makes this return False.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' These locals are untyped, so subject.CreateCubeFile is bound at run time against
            ' whatever object the previous element held.
            Dim subject, param1, param2, param3, param4, param5, value

            ' Flags are tested in order and at most one branch runs: a call with two arguments
            ' takes the Has2Params branch, parses both, calls CreateCubeFile(param1, param2) and
            ' wraps the value with StringType.Result. With no arguments no branch runs, and
            ' accessor.result is returned as it was.
            If accessor.Has1Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                value = subject.CreateCubeFile(param1)
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                value = subject.CreateCubeFile(param1, param2)
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                value = subject.CreateCubeFile(param1, param2, param3)
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                value = subject.CreateCubeFile(param1, param2, param3, param4)
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                param5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                value = subject.CreateCubeFile(param1, param2, param3, param4, param5)
                accessor.result = StringType.Result(value)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
