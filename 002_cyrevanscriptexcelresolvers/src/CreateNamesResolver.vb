' Makes a range's CreateNames call available as a script element that takes up to four optional
' arguments. InitializeMetadata declares the Top, Left, Bottom and Right parameters on a single
' action. The nested action checks that the previous element produced a range, then calls
' CreateNames with as many parsed arguments as the script supplied. It wraps the return value as a
' generic object.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class CreateNamesResolver
    Inherits AbstractExcelResolver


    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()

        Dim action As action_range_createnames

        ' [Range] CreateNames()
        '
        '   Creates defined names from text labels already existing on 
        '   the worksheet.
        action = New action_range_createnames(ResolverActionAttributes.None)
        ' Declared in the same order in which Execute passes param1 through param4, so the names
        ' and positions must change together.
        action.Add(New ElementResolverParameter("Top", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Left", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Bottom", ObjectType.Id, False))
        action.Add(New ElementResolverParameter("Right", ObjectType.Id, False))
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CreateNames"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is typed as a generic object rather than a string, which is why Execute
            ' wraps CreateNames' return value with ObjectType.Result.
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.createnames"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "createnames"
        End Get
    End Property


    Public Class action_range_createnames
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type given to the base action must agree with ResultTypeIds above.
            MyBase.New("range", attributes, ExcelRangeType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            ' Only a preceding result whose type id equals the range type id is accepted; anything
            ' else returns False.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Untyped locals make the CreateNames call late-bound on the range object held by the
            ' previous element.
            Dim subject, param1, param2, param3, param4, value

            ' Unlike the cube file action, this action has a zero-argument branch: CreateNames()
            ' is called with no arguments. The first true flag wins; for example, three arguments
            ' call CreateNames(param1, param2, param3) with Top, Left and Bottom.
            If accessor.Has0Params Then
                subject = accessor.prev.result.Obj
                value = subject.CreateNames()
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                value = subject.CreateNames(param1)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                value = subject.CreateNames(param1, param2)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                value = subject.CreateNames(param1, param2, param3)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                subject = accessor.prev.result.Obj
                param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                param3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                param4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                value = subject.CreateNames(param1, param2, param3, param4)
                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If

            ' With five or more arguments no branch applies, so accessor.result is returned
            ' unchanged and resolved is not set here.
            Return accessor.result
        End Function

    End Class

End Class
