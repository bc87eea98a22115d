' Exposes a "SumSq" resolver that the Managed Extensibility Framework can discover through its
' IElementResolver export. The resolver declares one "worksheetfunction" action that takes an
' Excel worksheet-function subject and yields a Double. InitializeMetadata builds that action with
' thirty parameters and appends it to the inherited _actions list. The nested action class decides
' through CanHandle whether the action applies at a given step. The read-only properties supply
' the identifying strings that the surrounding framework reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class SumSqResolver
    Inherits AbstractExcelResolver

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds the single action this resolver offers. Parameters are added one at a time in
    ''' Add-call order, so Arg1 through Arg30 occupy positions one through thirty. Each parameter
    ''' uses ObjectType.Id and the same False flag, so all thirty are declared identically.
    ''' Inserting, removing or reordering these calls changes the parameter list the action exposes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim p1 As ElementResolverAction

        ' Default attributes are passed here. The action's own constructor fixes its name, subject
        ' type and result type, so this line does not restate them.
        p1 = New action_worksheetfunction_sumsq(ResolverActionAttributes.Default)
        Dim ap1 As IElementResolverParameter
        ap1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        p1.Add(ap1)
        Dim ap2 As IElementResolverParameter
        ap2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        p1.Add(ap2)
        Dim ap3 As IElementResolverParameter
        ap3 = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        p1.Add(ap3)
        Dim ap4 As IElementResolverParameter
        ap4 = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        p1.Add(ap4)
        Dim ap5 As IElementResolverParameter
        ap5 = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        p1.Add(ap5)
        Dim ap6 As IElementResolverParameter
        ap6 = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        p1.Add(ap6)
        Dim ap7 As IElementResolverParameter
        ap7 = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        p1.Add(ap7)
        Dim ap8 As IElementResolverParameter
        ap8 = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        p1.Add(ap8)
        Dim ap9 As IElementResolverParameter
        ap9 = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        p1.Add(ap9)
        Dim ap10 As IElementResolverParameter
        ap10 = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        p1.Add(ap10)
        Dim ap11 As IElementResolverParameter
        ap11 = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        p1.Add(ap11)
        Dim ap12 As IElementResolverParameter
        ap12 = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        p1.Add(ap12)
        Dim ap13 As IElementResolverParameter
        ap13 = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        p1.Add(ap13)
        Dim ap14 As IElementResolverParameter
        ap14 = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        p1.Add(ap14)
        Dim ap15 As IElementResolverParameter
        ap15 = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        p1.Add(ap15)
        Dim ap16 As IElementResolverParameter
        ap16 = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        p1.Add(ap16)
        Dim ap17 As IElementResolverParameter
        ap17 = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        p1.Add(ap17)
        Dim ap18 As IElementResolverParameter
        ap18 = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        p1.Add(ap18)
        Dim ap19 As IElementResolverParameter
        ap19 = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        p1.Add(ap19)
        Dim ap20 As IElementResolverParameter
        ap20 = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        p1.Add(ap20)
        Dim ap21 As IElementResolverParameter
        ap21 = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        p1.Add(ap21)
        Dim ap22 As IElementResolverParameter
        ap22 = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        p1.Add(ap22)
        Dim ap23 As IElementResolverParameter
        ap23 = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        p1.Add(ap23)
        Dim ap24 As IElementResolverParameter
        ap24 = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        p1.Add(ap24)
        Dim ap25 As IElementResolverParameter
        ap25 = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        p1.Add(ap25)
        Dim ap26 As IElementResolverParameter
        ap26 = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        p1.Add(ap26)
        Dim ap27 As IElementResolverParameter
        ap27 = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        p1.Add(ap27)
        Dim ap28 As IElementResolverParameter
        ap28 = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        p1.Add(ap28)
        Dim ap29 As IElementResolverParameter
        ap29 = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        p1.Add(ap29)
        Dim ap30 As IElementResolverParameter
        ap30 = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        p1.Add(ap30)

        ' The action becomes part of this resolver only once it is appended to the inherited
        ' _actions collection. If this line is skipped, the thirty parameters built above are
        ' discarded.
        _actions.Add(p1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SumSq"
        End Get
    End Property

    ''' <summary>
    ''' This id must match the subject type given to the action's constructor and the type tested in
    ''' CanHandle. If the three values diverge, the resolver would advertise a subject its action
    ''' then refuses.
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
    ''' Shared, so other code can refer to the resolver's id without an instance. TypeId below
    ''' returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.sumsq"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Partial Public Class action_worksheetfunction_sumsq
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub


        ''' <summary>
        ''' Ignores resolver, scope and context and checks only the result type of the preceding
        ''' element. For example, when the previous step produced a worksheet-function object, the
        ''' ids match and it returns True. When the previous step produced a Double, it returns
        ''' False and this action is not used.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False

        End Function


    End Class

    ''' <summary>
    ''' Returns the lowercase key "sumsq", which is distinct from the mixed-case Name "SumSq".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sumsq"
        End Get
    End Property

End Class
