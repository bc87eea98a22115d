' Makes the worksheet-function HypGeomDist call available to the script engine as one resolver
' with a single action. InitializeMetadata registers that action with four Double parameters. When
' the previous step in an accessor chain produced a worksheet-function object, the action accepts
' it, forwards the four parsed arguments to that object's HypGeomDist, and stores the wrapped
' Double as this step's result.
Imports cyrevan.script.common
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class HypGeomDistResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' worksheetfunction.HypGeomDist(Arg1 As Double, Arg2 As Double, Arg3 As Double, Arg4 As Double) As Double
        Dim act = New action_worksheetfunction_hypgeomdist(Nothing)
        act.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        act.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        act.Add(New ElementResolverParameter("Arg3", DoubleType.Id, False))
        act.Add(New ElementResolverParameter("Arg4", DoubleType.Id, False))
        _actions.Add(act)
    End Sub

    Public Class action_worksheetfunction_hypgeomdist
        Inherits ElementResolverAction
        Sub New(attributes As ResolverActionAttributes)
            ' The third base argument is the same type id that CanHandle checks, and the fourth is
            ' the type Execute wraps its result in.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub
        Public Overloads Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id
        End Function
        Public Overloads Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim e1 = accessor.prev.result.Obj
            Dim newa = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim news = ScriptUtils.ParseAccessorParam(accessor.param2)
            Dim newc = ScriptUtils.ParseAccessorParam(accessor.param3)
            Dim newx = ScriptUtils.ParseAccessorParam(accessor.param4)
            Dim out1 = e1.HypGeomDist(newa, news, newc, newx)

            ' Setting resolved marks this step as done, and the wrapped Double becomes the
            ' prev.result that the next step in the chain tests.
            accessor.result = DoubleType.Result(out1)
            accessor.resolved = True
            Return accessor.result

        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "HypGeomDist"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id, so an instance and the class itself report the same
            ' key.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "hypgeomdist"
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.hypgeomdist"
        End Get
    End Property
End Class
