' Exposes Excel's CountA worksheet function as a script element resolver that is exported through
' MEF under IElementResolver. InitializeMetadata registers one nested action with thirty argument
' slots, and the overridden properties give the resolver's name, type id, image key and its
' subject and result type ids. At resolution time, the nested action accepts an accessor only when
' the preceding step produced a worksheet-function object, which ties the chain to
' ExcelWorksheetFunctionType.
Imports cyrevan.script.common
Imports UIAOffice

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Partial Public Class CountAResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the resolver's single action and fills it with thirty parameters named Arg1 through
    ''' Arg30, added in that numeric order. Each parameter has type ObjectType.Id and the same False
    ''' flag.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The action is created with no extra attributes. Its constructor fixes the subject and
        ' result types to match the properties below.
        Dim action As New action_worksheetfunction_counta(ResolverActionAttributes.None)
        Dim arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(arg1)
        Dim arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(arg2)
        Dim arg3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(arg3)
        Dim arg4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(arg4)
        Dim arg5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(arg5)
        Dim arg6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(arg6)
        Dim arg7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action.Add(arg7)
        Dim arg8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action.Add(arg8)
        Dim arg9 = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action.Add(arg9)
        Dim arg10 = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action.Add(arg10)
        Dim arg11 = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action.Add(arg11)
        Dim arg12 = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action.Add(arg12)
        Dim arg13 = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action.Add(arg13)
        Dim arg14 = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action.Add(arg14)
        Dim arg15 = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action.Add(arg15)
        Dim arg16 = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action.Add(arg16)
        Dim arg17 = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action.Add(arg17)
        Dim arg18 = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action.Add(arg18)
        Dim arg19 = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action.Add(arg19)
        Dim arg20 = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action.Add(arg20)
        Dim arg21 = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action.Add(arg21)
        Dim arg22 = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action.Add(arg22)
        Dim arg23 = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action.Add(arg23)
        Dim arg24 = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action.Add(arg24)
        Dim arg25 = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action.Add(arg25)
        Dim arg26 = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action.Add(arg26)
        Dim arg27 = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action.Add(arg27)
        Dim arg28 = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action.Add(arg28)
        Dim arg29 = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action.Add(arg29)
        Dim arg30 = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action.Add(arg30)
        ' The action goes into _actions only after all thirty parameters are attached, so the
        ' registered action already carries its full parameter list.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This is the display name. It differs from the lowercase Id used as the type key.
            Return "CountA"
        End Get
    End Property

    ''' <summary>
    ''' This must stay equal to the subject type passed in the action's constructor, and to the type
    ''' CanHandle checks.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' CountA yields a numeric count, reported as a double, which matches the result type given to
    ''' the action.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' This is the shared type key for the resolver. TypeId returns it, so type-level and
    ''' instance-level lookups agree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.counta"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This is the image key for the resolver.
            Return "counta"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_counta
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The action is registered as "worksheetfunction", with worksheet-function input and
            ' double output.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub
        ''' <summary>
        ''' The decision rests only on the type of the previous accessor's result, and resolver,
        ''' scope and context are not consulted. For example, a chain whose prior step resolved to a
        ''' worksheet-function object returns True, while any other result type returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class

End Class
