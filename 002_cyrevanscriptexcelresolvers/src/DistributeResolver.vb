' Exposes Excel's ShapeRange.Distribute so a script can spread the shapes of a shape range, and it
' produces no value. One action is registered with two parameters, typed as the Office
' distribute-command and tri-state enumerations. CanHandle accepts the action only after a
' shape-range value. Execute passes the parsed arguments to the late-bound Distribute call and
' records an empty result.
Imports System.ComponentModel.Composition

Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class DistributeResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Distribute"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.distribute"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "distribute"
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_shaperange_distribute
        Dim param As IElementResolverParameter

        action1 = New action_shaperange_distribute(ResolverActionAttributes.None)
        ' The declaration order matches Execute: DistributeCmd arrives as param1 and RelativeTo as
        ' param2.
        param = New ElementResolverParameter("DistributeCmd", OfficeMsoDistributeCmdType.Id, False)
        action1.Add(param)
        param = New ElementResolverParameter("RelativeTo", OfficeMsoTriStateType.Id, False)
        action1.Add(param)
        Me._actions.Add(action1)
    End Sub

    Public Class action_shaperange_distribute
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' The check uses only the previous result's type id, so other shape-like subjects are
            ' rejected.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim oobj As Object
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            oobj = accessor.prev.result.Obj
            ' The call is late-bound on the range object, and any exception it raises is not
            ' caught here.
            oobj.Distribute(param1, param2)

            ' The element's result is the empty type rather than the shape range, in line with
            ' ResultTypeIds and the action's constructor.
            accessor.result = EmptyType.Result
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
