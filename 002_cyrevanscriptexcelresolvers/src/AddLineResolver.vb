Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Adds a straight line to an Excel shapes collection as one step in a script chain, and is
''' exported through MEF as an element resolver. InitializeMetadata registers one action with four
''' required double parameters. That action accepts a step only when the previous result is a shapes
''' collection. It then parses the step's four parameters and calls AddLine late-bound on that
''' collection. The returned shape is wrapped as the step's result, and the accessor is marked
''' resolved.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class AddLineResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_shapes_addline(ResolverActionAttributes.None)
        ' Kept in the order Execute reads them, param1 through param4.
        a.Add(New ElementResolverParameter("BeginX", DoubleType.Id, False))
        a.Add(New ElementResolverParameter("BeginY", DoubleType.Id, False))
        a.Add(New ElementResolverParameter("EndX", DoubleType.Id, False))
        a.Add(New ElementResolverParameter("EndY", DoubleType.Id, False))

        ' Registering the action in the inherited _actions list is what makes it available to the
        ' host.
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddLine"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelShapeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so code can refer to this resolver's id without an instance; TypeId returns the same
    ''' value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addline"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addline"
        End Get
    End Property

    Public Class action_shapes_addline
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result type ids match SubjectTypeIds and ResultTypeIds, so the
            ' action converts shapes into a single shape.
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type is checked here; the parameters are not examined
            ' until Execute.
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Declared as Object, so the AddLine call below is resolved late, at run time.
            Dim obj As Object = accessor.prev.result.Obj
            Dim BeginX = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim BeginY = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim EndX = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim EndY = ScriptUtils.ParseAccessorParam(accessor.param4)
            ' Excel's AddLine requires all four arguments, so there is no branching on the
            ' parameter count.
            Dim shape = obj.AddLine(BeginX, BeginY, EndX, EndY)
            ' The line shape becomes the result so later steps in the chain act on it.
            accessor.result = ExcelShapeType.Result(shape)
            ' Flags the step as handled, alongside the stored result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
