' Exposes a late-bound Disc call on an Excel worksheet-function object to scripts as a resolver
' that yields a double. InitializeMetadata registers one action that declares five positional
' parameters. CanHandle accepts an accessor only when the previous element's result has the
' worksheet-function type id. Execute then reads four or five script arguments, calls Disc on the
' wrapped object, and stores a double-typed result on the accessor.
Imports cyrevan.script.common

''' <summary>
''' The MEF export publishes this class under the IElementResolver contract, so a composition
''' container can discover it without a direct reference.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class DiscResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The action is created with attributes value 0. Its parameters are added in the same
        ' order that Execute reads param1 through param5.
        Dim action_worksheetfunction_disc As New action_worksheetfunction_disc(0)
        Dim Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_disc.Add(Arg1)
        Dim Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_disc.Add(Arg2)
        Dim Arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_disc.Add(Arg3)
        Dim Arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_disc.Add(Arg4)
        Dim Arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_disc.Add(Arg5)
        ' Only one action is registered, so every Disc lookup goes through
        ' action_worksheetfunction_disc.
        _actions.Add(action_worksheetfunction_disc)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Disc"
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

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.disc"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' TypeId returns the shared Id, so lookups by instance and by class agree on the same
            ' key.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "disc"
        End Get
    End Property

    Public Class action_worksheetfunction_disc
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result type ids passed here match the outer resolver's
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous result is checked here; the argument count is left
            ' to Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Has4Params is tested first, so if both checks were true the four-argument form would
            ' run. With any other count neither branch runs, resolved is not set, and whatever
            ' accessor.result already held is returned.
            If accessor.Has4Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim Settlement As Object
                Dim Maturity As Object
                Dim Issue As Object
                Dim Redemption As Object
                ' Each raw parameter goes through ScriptUtils.ParseAccessorParam and is passed on
                ' untyped as Object.
                Settlement = ScriptUtils.ParseAccessorParam(accessor.param1)
                Maturity = ScriptUtils.ParseAccessorParam(accessor.param2)
                Issue = ScriptUtils.ParseAccessorParam(accessor.param3)
                Redemption = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' Because obj is typed Object, Disc is bound by name at run time. A missing member
                ' or unsuitable arguments surface as run-time exceptions from this call.
                Dim accessResult = obj.Disc(Settlement, Maturity, Issue, Redemption)
                ' DoubleType.Result wraps the raw return value, so the next element in the chain
                ' sees a double-typed result.
                accessor.result = DoubleType.Result(accessResult)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj As Object = accessor.prev.result.Obj
                Dim Settlement As Object
                Dim Maturity As Object
                Dim Issue As Object
                Dim Redemption As Object
                Dim Basis As Object
                Settlement = ScriptUtils.ParseAccessorParam(accessor.param1)
                Maturity = ScriptUtils.ParseAccessorParam(accessor.param2)
                Issue = ScriptUtils.ParseAccessorParam(accessor.param3)
                Redemption = ScriptUtils.ParseAccessorParam(accessor.param4)
                Basis = ScriptUtils.ParseAccessorParam(accessor.param5)
                ' Basis is the only extra argument in this branch; the four-argument call above
                ' omits it rather than passing a value.
                Dim accessResult = obj.Disc(Settlement, Maturity, Issue, Redemption, Basis)
                accessor.result = DoubleType.Result(accessResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
