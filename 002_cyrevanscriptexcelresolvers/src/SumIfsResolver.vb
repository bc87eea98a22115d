' Exports, through MEF as an IElementResolver, a resolver named "SumIfs" that applies to an Excel
' worksheet-function subject and produces a double. InitializeMetadata builds one action with two
' Excel range parameters followed by twenty-seven object parameters, then registers it in the
' inherited _actions list. The nested action class accepts a call only when the previous element's
' result type is the worksheet-function type. The remaining properties return fixed strings that
' identify the resolver, its types and its image.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(cyrevan.script.common.IElementResolver))>
Partial Public Class SumIfsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A public parameterless constructor lets the composition container create this export.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Parameters are added in order, so each one's position in the action matches its Arg number.
    ''' All twenty-nine pass False as the third constructor argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_worksheetfunction_sumifs(ResolverActionAttributes.None)
        ' Only Arg1 and Arg2 are typed as Excel ranges. Arg3 through Arg29 all use the general
        ' object type.
        Dim p1_arg1 As New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        a1.Add(p1_arg1)
        Dim p2_arg2 As New ElementResolverParameter("Arg2", ExcelRangeType.Id, False)
        a1.Add(p2_arg2)
        Dim p3_arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        a1.Add(p3_arg3)
        Dim p4_arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        a1.Add(p4_arg4)
        Dim p5_arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        a1.Add(p5_arg5)
        Dim p6_arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        a1.Add(p6_arg6)
        Dim p7_arg7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        a1.Add(p7_arg7)
        Dim p8_arg8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        a1.Add(p8_arg8)
        Dim p9_arg9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        a1.Add(p9_arg9)
        Dim p10_arg10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        a1.Add(p10_arg10)
        Dim p11_arg11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        a1.Add(p11_arg11)
        Dim p12_arg12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        a1.Add(p12_arg12)
        Dim p13_arg13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        a1.Add(p13_arg13)
        Dim p14_arg14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        a1.Add(p14_arg14)
        Dim p15_arg15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        a1.Add(p15_arg15)
        Dim p16_arg16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        a1.Add(p16_arg16)
        Dim p17_arg17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        a1.Add(p17_arg17)
        Dim p18_arg18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        a1.Add(p18_arg18)
        Dim p19_arg19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        a1.Add(p19_arg19)
        Dim p20_arg20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        a1.Add(p20_arg20)
        Dim p21_arg21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        a1.Add(p21_arg21)
        Dim p22_arg22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        a1.Add(p22_arg22)
        Dim p23_arg23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        a1.Add(p23_arg23)
        Dim p24_arg24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        a1.Add(p24_arg24)
        Dim p25_arg25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        a1.Add(p25_arg25)
        Dim p26_arg26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        a1.Add(p26_arg26)
        Dim p27_arg27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        a1.Add(p27_arg27)
        Dim p28_arg28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        a1.Add(p28_arg28)
        Dim p29_arg29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        a1.Add(p29_arg29)
        ' The action is registered only after its full parameter list is built. Without this line
        ' the resolver would expose no action.
        _actions.Add(a1)
    End Sub

    ''' <summary>
    ''' This is the resolver's display name. The lookup key is the separate Id value "excel.sumifs".
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SumIfs"
        End Get
    End Property

    ''' <summary>
    ''' This must match the subject type that the action passes to its base constructor and checks
    ''' in CanHandle.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' This matches the DoubleType.Id result that the action declares to its base class.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Id is Shared so callers can read the key without an instance. TypeId returns the same value,
    ''' so the two cannot diverge.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sumifs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sumifs"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_sumifs
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the action name "worksheetfunction" plus the same subject and
            ' result type ids that the outer class reports.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Only accessor.prev.result.TypeId is consulted; resolver, scope and context are ignored.
        ''' For example, a previous result of ExcelWorksheetFunctionType.Id returns True, and
        ''' DoubleType.Id returns False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Select Case (accessor.prev.result.TypeId)
                Case (ExcelWorksheetFunctionType.Id)
                    Return True
                Case Else
                    Return False
            End Select
        End Function

    End Class

End Class
