' Declares an exported IElementResolver that turns an Excel worksheet-function subject into a
' Double result under the type id "excel.avedev". InitializeMetadata builds one action, gives it
' thirty Id-typed parameters, and stores it in the inherited _actions list. The host then asks
' that action's CanHandle whether a call applies, based on the type of the previous element's
' result. The read-only properties supply the resolver's name, ids and image key to the host.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Partial Public Class AveDevResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim act As New action_worksheetfunction_avedev(ResolverActionAttributes.None)

        ' Parameters Arg1 through Arg30 are added in order, so each one's position in the action
        ' matches its numeric suffix. All thirty share ObjectType.Id and the same False flag, so
        ' adding or removing a block changes how many arguments the action declares.
        Dim p1 As ElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        act.Add(p1)
        Dim p2 As ElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        act.Add(p2)
        Dim p3 As ElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        act.Add(p3)
        Dim p4 As ElementResolverParameter = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        act.Add(p4)
        Dim p5 As ElementResolverParameter = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        act.Add(p5)
        Dim p6 As ElementResolverParameter = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        act.Add(p6)
        Dim p7 As ElementResolverParameter = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        act.Add(p7)
        Dim p8 As ElementResolverParameter = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        act.Add(p8)
        Dim p9 As ElementResolverParameter = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        act.Add(p9)
        Dim p10 As ElementResolverParameter = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        act.Add(p10)
        Dim p11 As ElementResolverParameter = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        act.Add(p11)
        Dim p12 As ElementResolverParameter = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        act.Add(p12)
        Dim p13 As ElementResolverParameter = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        act.Add(p13)
        Dim p14 As ElementResolverParameter = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        act.Add(p14)
        Dim p15 As ElementResolverParameter = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        act.Add(p15)
        Dim p16 As ElementResolverParameter = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        act.Add(p16)
        Dim p17 As ElementResolverParameter = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        act.Add(p17)
        Dim p18 As ElementResolverParameter = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        act.Add(p18)
        Dim p19 As ElementResolverParameter = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        act.Add(p19)
        Dim p20 As ElementResolverParameter = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        act.Add(p20)
        Dim p21 As ElementResolverParameter = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        act.Add(p21)
        Dim p22 As ElementResolverParameter = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        act.Add(p22)
        Dim p23 As ElementResolverParameter = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        act.Add(p23)
        Dim p24 As ElementResolverParameter = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        act.Add(p24)
        Dim p25 As ElementResolverParameter = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        act.Add(p25)
        Dim p26 As ElementResolverParameter = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        act.Add(p26)
        Dim p27 As ElementResolverParameter = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        act.Add(p27)
        Dim p28 As ElementResolverParameter = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        act.Add(p28)
        Dim p29 As ElementResolverParameter = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        act.Add(p29)
        Dim p30 As ElementResolverParameter = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        act.Add(p30)

        ' The action becomes visible to the base class only once it is in _actions; without this
        ' line the resolver would expose no action.
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "AveDev"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' This matches the result type passed to the action constructor, and the two need to stay in
    ''' step.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Because Id is Shared, callers can name this resolver's type without an instance, and TypeId
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.avedev"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "avedev"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_avedev
        Inherits ElementResolverAction

        ''' <summary>
        ''' Every instance gets the action name "worksheetfunction", with subject type
        ''' ExcelWorksheetFunctionType.Id and result type DoubleType.Id.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous element's result type is checked, and resolver, scope and context
            ' are ignored. For example, a previous result of type ExcelWorksheetFunctionType.Id
            ' returns True, while one of type DoubleType.Id returns False. The check reads
            ' accessor.prev.result directly, so it relies on a previous element being present.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function
    End Class
End Class
