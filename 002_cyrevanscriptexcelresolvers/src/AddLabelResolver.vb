' Lets scripts call AddLabel on an Excel Shapes collection and continue with the new shape. The
' resolver is exported through MEF and declares Shapes as its subject type and Shape as its result
' type. Its one action accepts an element whose previous result is a Shapes object. Execute parses
' five positional arguments, calls AddLabel on the underlying object through late binding and
' wraps the returned shape so that later elements in the chain see the Shape type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

<Export(GetType(IElementResolver))> _
Public Class AddLabelResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_shapes_addlabel(ResolverActionAttributes.None)
        ' The declaration order here fixes the positions: Orientation is param1, Left is param2,
        ' Top is param3, Width is param4 and Height is param5.
        a.Add(New ElementResolverParameter("Orientation", OfficeMsoTextOrientationType.Id, False))
        a.Add(New ElementResolverParameter("Left", DoubleType.Id, False))
        a.Add(New ElementResolverParameter("Top", DoubleType.Id, False))
        a.Add(New ElementResolverParameter("Width", DoubleType.Id, False))
        a.Add(New ElementResolverParameter("Height", DoubleType.Id, False))

        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AddLabel"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.addlabel"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "addlabel"
        End Get
    End Property

    Public Class action_shapes_addlabel
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No arity branch exists, unlike the optional-argument resolvers; all five parameters
            ' are read every time.
            Dim obj As Object = accessor.prev.result.Obj
            Dim Orientation = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Left = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim Top = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim Width = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim Height = ScriptUtils.ParseAccessorParam(accessor.param5)
            ' The call is late-bound on Object, so the parsed values go to AddLabel in exactly
            ' this order.
            Dim shape = obj.AddLabel(Orientation, Left, Top, Width, Height)
            ' The new shape is wrapped rather than the Shapes collection being passed on, so the
            ' chain's type becomes ExcelShapeType.
            accessor.result = ExcelShapeType.Result(shape)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
