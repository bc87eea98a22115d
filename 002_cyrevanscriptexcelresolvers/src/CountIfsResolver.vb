' Registers the CountIfs worksheet function as a resolver that is exported through MEF under
' IElementResolver, so a composition container can find it. InitializeMetadata builds one action
' with thirty parameters and adds it to the inherited _actions list. The resolver's properties
' declare that it works on worksheet-function subjects and produces a double, and the nested
' action declares the same pair of types. The action accepts an element only when the element
' before it resolved to a worksheet function.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel.types

<Export(GetType(IElementResolver))> _
Partial Public Class CountIfsResolver
    Inherits AbstractExcelResolver



    ''' <summary>
    ''' Arg1 through Arg30 are added in a fixed order, so their order on the action matches the
    ''' order of the Add calls.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_countifs(ResolverActionAttributes.None)
        ' Only the first argument is typed as an Excel range. Every later argument uses the
        ' generic object type id, so each one is declared the same way whether it is a criteria
        ' range or a criterion value.
        Dim p1 = New ElementResolverParameter("Arg1", ExcelRangeType.Id, False)
        action.Add(p1)
        Dim p2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p2)
        Dim p3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(p3)
        Dim p4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(p4)
        Dim p5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(p5)
        Dim p6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(p6)
        Dim p7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action.Add(p7)
        Dim p8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action.Add(p8)
        Dim p9 = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action.Add(p9)
        Dim p10 = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action.Add(p10)
        Dim p11 = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action.Add(p11)
        Dim p12 = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action.Add(p12)
        Dim p13 = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action.Add(p13)
        Dim p14 = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action.Add(p14)
        Dim p15 = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action.Add(p15)
        Dim p16 = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action.Add(p16)
        Dim p17 = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action.Add(p17)
        Dim p18 = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action.Add(p18)
        Dim p19 = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action.Add(p19)
        Dim p20 = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action.Add(p20)
        Dim p21 = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action.Add(p21)
        Dim p22 = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action.Add(p22)
        Dim p23 = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action.Add(p23)
        Dim p24 = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action.Add(p24)
        Dim p25 = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action.Add(p25)
        Dim p26 = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action.Add(p26)
        Dim p27 = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action.Add(p27)
        Dim p28 = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action.Add(p28)
        Dim p29 = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action.Add(p29)
        Dim p30 = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action.Add(p30)
        ' The action is registered only after all thirty parameters are attached, so it is never
        ' listed in _actions with part of its parameters.
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CountIfs"
        End Get
    End Property

    ''' <summary>
    ''' This matches the subject type id that the action passes to its base constructor, so the
    ''' resolver and its action agree on what they apply to.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' This matches the result type id given to the action, so both report a double.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Being Shared, this key can be read without an instance, and TypeId returns the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.countifs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return CountIfsResolver.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "countifs"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_countifs
        Inherits ElementResolverAction
        ''' <summary>
        ''' The action is named "worksheetfunction" and carries the same subject and result type ids
        ''' as the resolver. The caller chooses the attributes, and InitializeMetadata passes None.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub


        ''' <summary>
        ''' The resolver, scope and context arguments are ignored, and the decision rests only on
        ''' the previous accessor's result type. For example, a preceding element that resolved to
        ''' ExcelWorksheetFunctionType.Id gives True, and any other type gives False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, ByVal context As cyrevan.script.common.ElementContext, ByVal accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False

        End Function


    End Class
End Class
