' Describes a StDev operation that scripts can apply to an Excel worksheet-function value to
' produce a Double. The class is exported through MEF as an IElementResolver, so a composition
' container can discover it without a direct reference. InitializeMetadata builds one nested
' action with thirty Object-typed parameters and stores it in the inherited _actions collection.
' The property overrides report the name, the subject and result type ids, and the image key. The
' nested action's CanHandle accepts a call only when the previous element in the accessor chain
' produced a worksheet-function value.
Imports cyrevan.script.common
Imports cyrevan.foundation

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Partial Public Class StDevResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ResolverActionAttributes.None is passed, so the action is created with no extra
        ' attributes.
        Dim op As New action_worksheetfunction_stdev(ResolverActionAttributes.None)
        ' Each parameter is built the same way, with only the name changing: ObjectType.Id as its
        ' type and False as the third argument. Thirty are added in sequence, Arg1 through Arg30.
        Dim p1 As New cyrevan.script.common.ElementResolverParameter("Arg1", ObjectType.Id, False)
        op.Add(p1)
        Dim p2 As New cyrevan.script.common.ElementResolverParameter("Arg2", ObjectType.Id, False)
        op.Add(p2)
        Dim p3 As New cyrevan.script.common.ElementResolverParameter("Arg3", ObjectType.Id, False)
        op.Add(p3)
        Dim p4 As New cyrevan.script.common.ElementResolverParameter("Arg4", ObjectType.Id, False)
        op.Add(p4)
        Dim p5 As New cyrevan.script.common.ElementResolverParameter("Arg5", ObjectType.Id, False)
        op.Add(p5)
        Dim p6 As New cyrevan.script.common.ElementResolverParameter("Arg6", ObjectType.Id, False)
        op.Add(p6)
        Dim p7 As New cyrevan.script.common.ElementResolverParameter("Arg7", ObjectType.Id, False)
        op.Add(p7)
        Dim p8 As New cyrevan.script.common.ElementResolverParameter("Arg8", ObjectType.Id, False)
        op.Add(p8)
        Dim p9 As New cyrevan.script.common.ElementResolverParameter("Arg9", ObjectType.Id, False)
        op.Add(p9)
        Dim p10 As New cyrevan.script.common.ElementResolverParameter("Arg10", ObjectType.Id, False)
        op.Add(p10)
        Dim p11 As New cyrevan.script.common.ElementResolverParameter("Arg11", ObjectType.Id, False)
        op.Add(p11)
        Dim p12 As New cyrevan.script.common.ElementResolverParameter("Arg12", ObjectType.Id, False)
        op.Add(p12)
        Dim p13 As New cyrevan.script.common.ElementResolverParameter("Arg13", ObjectType.Id, False)
        op.Add(p13)
        Dim p14 As New cyrevan.script.common.ElementResolverParameter("Arg14", ObjectType.Id, False)
        op.Add(p14)
        Dim p15 As New cyrevan.script.common.ElementResolverParameter("Arg15", ObjectType.Id, False)
        op.Add(p15)
        Dim p16 As New cyrevan.script.common.ElementResolverParameter("Arg16", ObjectType.Id, False)
        op.Add(p16)
        Dim p17 As New cyrevan.script.common.ElementResolverParameter("Arg17", ObjectType.Id, False)
        op.Add(p17)
        Dim p18 As New cyrevan.script.common.ElementResolverParameter("Arg18", ObjectType.Id, False)
        op.Add(p18)
        Dim p19 As New cyrevan.script.common.ElementResolverParameter("Arg19", ObjectType.Id, False)
        op.Add(p19)
        Dim p20 As New cyrevan.script.common.ElementResolverParameter("Arg20", ObjectType.Id, False)
        op.Add(p20)
        Dim p21 As New cyrevan.script.common.ElementResolverParameter("Arg21", ObjectType.Id, False)
        op.Add(p21)
        Dim p22 As New cyrevan.script.common.ElementResolverParameter("Arg22", ObjectType.Id, False)
        op.Add(p22)
        Dim p23 As New cyrevan.script.common.ElementResolverParameter("Arg23", ObjectType.Id, False)
        op.Add(p23)
        Dim p24 As New cyrevan.script.common.ElementResolverParameter("Arg24", ObjectType.Id, False)
        op.Add(p24)
        Dim p25 As New cyrevan.script.common.ElementResolverParameter("Arg25", ObjectType.Id, False)
        op.Add(p25)
        Dim p26 As New cyrevan.script.common.ElementResolverParameter("Arg26", ObjectType.Id, False)
        op.Add(p26)
        Dim p27 As New cyrevan.script.common.ElementResolverParameter("Arg27", ObjectType.Id, False)
        op.Add(p27)
        Dim p28 As New cyrevan.script.common.ElementResolverParameter("Arg28", ObjectType.Id, False)
        op.Add(p28)
        Dim p29 As New cyrevan.script.common.ElementResolverParameter("Arg29", ObjectType.Id, False)
        op.Add(p29)
        Dim p30 As New cyrevan.script.common.ElementResolverParameter("Arg30", ObjectType.Id, False)
        op.Add(p30)
        ' The action takes effect only once it is in the inherited _actions collection; without
        ' this line the resolver would offer no action at all.
        Me._actions.Add(op)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "StDev"
        End Get
    End Property

    ''' <summary>
    ''' These subject and result ids match the ones the nested action passes to its base
    ''' constructor, so changing one side without the other would make them disagree.
    ''' </summary>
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

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId below returns this same value,
    ''' which keeps the static and instance ids identical.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.stdev"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "stdev"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_stdev
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            ' Registers the action under the name worksheetfunction, taking worksheet-function
            ' values and yielding Double, the same ids the outer resolver reports.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub


        ''' <summary>
        ''' Only accessor is examined; resolver, scope and context are ignored. The check reads
        ''' accessor.prev.result, so it needs a previous element with a result to be present.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class

End Class
