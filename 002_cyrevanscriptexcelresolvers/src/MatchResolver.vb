' Exposes the worksheet function Match to the script engine. The MEF Export attribute lets a
' composition container collect this class as an IElementResolver. InitializeMetadata registers
' one action that declares three named parameters. That action's CanHandle accepts only when the
' previous element in the accessor chain produced an ExcelWorksheetFunctionType result. Execute
' then calls Match late-bound on that object with two or three parsed arguments and wraps the
' answer as a Double result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class MatchResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.None gives the action no special attributes.
        Dim act2 = New action_worksheetfunction_match(ResolverActionAttributes.None)
        Dim param1 As IElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        ' The metadata declares Arg1 to Arg3. Execute still chooses between the two- and
        ' three-argument calls from the accessor's own flags, so Arg3 is used only when the script
        ' actually passes it.
        act2.Add(param1)
        Dim param2 As IElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        act2.Add(param2)
        Dim param3 As IElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        act2.Add(param3)
        ' Adding the action to the inherited _actions list is what registers it with this
        ' resolver.
        Me._actions.Add(act2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Match"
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
            Return "excel.match"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return MatchResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "match"
        End Get
    End Property

    Public Class action_worksheetfunction_match
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding result is compared here. The parameters are not
            ' examined until Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Has2Params is tested first, so it wins over Has3Params if both are true. When
            ' neither is true, nothing is called, resolved is left unchanged, and the existing
            ' accessor.result is returned as it was.
            If accessor.Has2Params Then
                ' x is an Object, so x.Match is late-bound and resolved by name on the COM
                ' object at run time.
                Dim x = accessor.prev.result.Obj
                ' Every script argument passes through ScriptUtils.ParseAccessorParam before
                ' reaching Match, in the same order as it was written.
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim y = x.Match(Arg1, Arg2)
                ' Match reports a position, so a hit on the third entry of the lookup range yields
                ' 3, which is stored as a Double result.
                accessor.result = DoubleType.Result(y)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim x = accessor.prev.result.Obj
                Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Arg2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Arg3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim y = x.Match(Arg1, Arg2, Arg3)
                accessor.result = DoubleType.Result(y)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


End Class
