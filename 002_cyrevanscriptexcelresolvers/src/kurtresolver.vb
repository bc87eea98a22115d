' Exported through MEF as an IElementResolver so a composition container can discover it. The
' resolver "Kurt" works on Excel worksheet-function subjects and yields a double result.
' InitializeMetadata builds a single action carrying thirty Id-typed parameters and stores it in
' the inherited _actions list. That nested action accepts an element only when the element before
' it in the accessor chain produced a worksheet-function result. The shared Id and the TypeId
' override expose the same key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> Partial Public Class KurtResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions collection. It adds exactly one action here, so this resolver
    ''' offers a single call shape.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()

        ' The action is created with no special attributes. The parameters below are attached to
        ' it one at a time.
        Dim function_kurt_0 = New action_worksheetfunction_kurt(ResolverActionAttributes.none)
        ' Every parameter from Arg1 to Arg30 uses the same ObjectType.Id type and the same False
        ' flag, so the thirty differ only by name. They are added in numeric order.
        Dim p_Arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg1)
        Dim p_Arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg2)
        Dim p_Arg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg3)
        Dim p_Arg4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg4)
        Dim p_Arg5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg5)
        Dim p_Arg6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg6)
        Dim p_Arg7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg7)
        Dim p_Arg8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg8)
        Dim p_Arg9 = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg9)
        Dim p_Arg10 = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg10)
        Dim p_Arg11 = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg11)
        Dim p_Arg12 = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg12)
        Dim p_Arg13 = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg13)
        Dim p_Arg14 = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg14)
        Dim p_Arg15 = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg15)
        Dim p_Arg16 = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg16)
        Dim p_Arg17 = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg17)
        Dim p_Arg18 = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg18)
        Dim p_Arg19 = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg19)
        Dim p_Arg20 = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg20)
        Dim p_Arg21 = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg21)
        Dim p_Arg22 = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg22)
        Dim p_Arg23 = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg23)
        Dim p_Arg24 = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg24)
        Dim p_Arg25 = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg25)
        Dim p_Arg26 = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg26)
        Dim p_Arg27 = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg27)
        Dim p_Arg28 = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg28)
        Dim p_Arg29 = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg29)
        Dim p_Arg30 = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        function_kurt_0.Add(p_Arg30)
        ' Registering happens only after all thirty parameters are attached, so the stored action
        ' is complete when it reaches _actions.
        _actions.Add(function_kurt_0)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Kurt"
        End Get
    End Property

    ''' <summary>
    ''' Must agree with the subject type id passed to the action's constructor. If the two diverge,
    ''' the resolver and its action would describe different subjects.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Also matches the result type id given to the action, which is DoubleType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can obtain the key without an instance. TypeId below returns this same
    ''' value, which keeps the two from drifting apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.kurt"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "kurt"
        End Get
    End Property


    Partial Public Class action_worksheetfunction_kurt
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the "worksheetfunction" label, the caller's attributes, and the same subject and
        ''' result ids that the resolver reports.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Ignores resolver, scope and context, and decides only from the previous element's result
        ''' type. For example, a prior result with type id ExcelWorksheetFunctionType.Id returns
        ''' True, and any other id falls through to False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

    End Class

End Class
