' Adds a script step that calls ChangeScenario on an Excel scenario from the previous step and
' returns whatever that call yields, wrapped as an object result. InitializeMetadata declares the
' ChangingCells and Values parameters. CanHandle gates on the previous result carrying the
' scenario type id. Execute chooses between a one-argument and a two-argument call, depending on
' how many parameters the accessor holds.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ChangeScenarioResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_scenario_changescenario(0)
        ' Both parameters carry the plain object type id, and Execute accepts calls that supply
        ' one or both of them.
        a.Add(New ElementResolverParameter("ChangingCells", ObjectType.Id, False))
        a.Add(New ElementResolverParameter("Values", ObjectType.Id, False))
        _actions.Add(a)
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChangeScenario"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelScenarioType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.changescenario"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "changescenario"
        End Get
    End Property

    Public Class action_scenario_changescenario
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Acceptance depends only on the previous result's type id being the scenario id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelScenarioType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The one-parameter case is checked first, so a single argument passes only
            ' ChangingCells, while two arguments add Values. For any other count, resolved is not
            ' set and the accessor's current result is returned unchanged.
            If accessor.Has1Params Then
                Dim subject = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim vp_ = subject.ChangeScenario(p1)
                ' The return value of ChangeScenario is wrapped with ObjectType, which matches the
                ' ObjectType result id declared by both the resolver and the action.
                accessor.result = ObjectType.Result(vp_)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim subject = accessor.prev.result.Obj
                Dim p1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim vp_ = subject.ChangeScenario(p1, p2)
                accessor.result = ObjectType.Result(vp_)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
