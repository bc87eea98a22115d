' Exported through MEF as an element resolver, the class registers an Excel worksheet-function
' "Sum" resolver whose result type is double. InitializeMetadata builds a single nested action and
' stores it in the inherited _actions collection. The action declares thirty object-typed
' parameters. Its CanHandle accepts a call only when the preceding accessor result is a
' worksheet-function element. The shared Id and the instance TypeId expose the same "excel.sum"
' key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Partial Public Class SumResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Sum"
        End Get
    End Property

    ''' <summary>
    ''' The subject type matches the subject id given to the action constructor and the type id
    ''' tested in CanHandle, so all three must change together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is built here, with no special attributes; its keyword, subject and
        ' result types are fixed inside the nested constructor.
        Dim action = New action_worksheetfunction_sum(ResolverActionAttributes.None)

        ' Thirty parameters, Arg1 through Arg30, follow the same pattern: each is typed as
        ' ObjectType.Id and passed False as its third argument. Adding or removing a pair changes
        ' how many arguments this action declares.
        Dim p1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(p1)
        Dim p2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(p2)
        Dim p3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(p3)
        Dim p4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(p4)
        Dim p5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(p5)
        Dim p6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(p6)
        Dim p7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action.Add(p7)
        Dim p8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action.Add(p8)
        Dim p9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action.Add(p9)
        Dim p10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action.Add(p10)
        Dim p11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action.Add(p11)
        Dim p12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action.Add(p12)
        Dim p13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action.Add(p13)
        Dim p14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action.Add(p14)
        Dim p15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action.Add(p15)
        Dim p16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action.Add(p16)
        Dim p17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action.Add(p17)
        Dim p18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action.Add(p18)
        Dim p19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action.Add(p19)
        Dim p20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action.Add(p20)
        Dim p21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action.Add(p21)
        Dim p22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action.Add(p22)
        Dim p23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action.Add(p23)
        Dim p24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action.Add(p24)
        Dim p25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action.Add(p25)
        Dim p26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action.Add(p26)
        Dim p27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action.Add(p27)
        Dim p28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action.Add(p28)
        Dim p29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action.Add(p29)
        Dim p30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action.Add(p30)

        ' The action becomes part of this resolver's metadata only once it is added to the
        ' inherited _actions collection; building it alone registers nothing.
        _actions.Add(action)
    End Sub

    Partial Public Class action_worksheetfunction_sum
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The result id DoubleType.Id passed here matches ResultTypeIds, so the resolver and
            ' its action report the same result type.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' The decision ignores resolver, scope and context and rests only on the previous
        ''' accessor's result. A previous result typed ExcelWorksheetFunctionType.Id returns True;
        ''' any other type id returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function
    End Class

    ''' <summary>
    ''' This must stay in step with the result id given to the action constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member of the same name, so code calling SumResolver.Id gets
    ''' "excel.sum". TypeId returns the same value for instances.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.sum"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return SumResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "sum"
        End Get
    End Property
End Class
