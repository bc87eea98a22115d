' Exposes the worksheet function Effect to scripts as a resolver named "Effect". The resolver uses
' the same pattern as the other Excel resolvers: InitializeMetadata declares one action with two
' object-typed arguments, and CanHandle admits only a WorksheetFunction subject. Execute calls the
' function on the live object and wraps the outcome as a double result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EffectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As action_worksheetfunction_effect
        Dim param As ElementResolverParameter

        act = New action_worksheetfunction_effect(ResolverActionAttributes.None)
        param = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        act.Add(param)
        Me._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Effect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.effect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "effect"
        End Get
    End Property

    Public Class action_worksheetfunction_effect
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Unlike resolvers that have optional arguments, this action does not check the parameter
        ''' count. It always reads param1 and param2, so it assumes that both were supplied.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj_0_1 As Object = accessor.prev.result.Obj
            Dim param_0_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param_0_2 = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' The call is late bound on an Object, so argument conversion and member lookup happen
            ' at run time inside the Excel object.
            Dim value = obj_0_1.Effect(param_0_1, param_0_2)

            ' Wrapping the value with DoubleType.Result makes the result type match the
            ' DoubleType.Id declared by ResultTypeIds, which later resolvers in the chain check.
            accessor.result = DoubleType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
