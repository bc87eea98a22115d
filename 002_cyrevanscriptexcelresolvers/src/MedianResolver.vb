' Declares, and exports to MEF as an IElementResolver, a resolver named "Median" that takes an
' Excel worksheet-function subject and yields a Double-typed result. InitializeMetadata builds its
' one action, a nested action_worksheetfunction_median, attaches thirty parameters and stores it
' in the inherited _actions list. The action's CanHandle accepts a call only when the accessor's
' previous result has the worksheet-function type id that the resolver also reports as its subject
' type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class MedianResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Built with Nothing for its attributes; all parameters must be attached before the action
        ' is stored.
        Dim a2 As New action_worksheetfunction_median(Nothing)
        ' Thirty parameters, Arg1 to Arg30, are added in numeric order, each with ObjectType.Id
        ' and the same False flag, so a new one must follow this pattern and keep the numbering
        ' unbroken.
        Dim a2_arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        a2.Add(a2_arg1)
        Dim a2_arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        a2.Add(a2_arg2)
        Dim a2_arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        a2.Add(a2_arg3)
        Dim a2_arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        a2.Add(a2_arg4)
        Dim a2_arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        a2.Add(a2_arg5)
        Dim a2_arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        a2.Add(a2_arg6)
        Dim a2_arg7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        a2.Add(a2_arg7)
        Dim a2_arg8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        a2.Add(a2_arg8)
        Dim a2_arg9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        a2.Add(a2_arg9)
        Dim a2_arg10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        a2.Add(a2_arg10)
        Dim a2_arg11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        a2.Add(a2_arg11)
        Dim a2_arg12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        a2.Add(a2_arg12)
        Dim a2_arg13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        a2.Add(a2_arg13)
        Dim a2_arg14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        a2.Add(a2_arg14)
        Dim a2_arg15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        a2.Add(a2_arg15)
        Dim a2_arg16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        a2.Add(a2_arg16)
        Dim a2_arg17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        a2.Add(a2_arg17)
        Dim a2_arg18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        a2.Add(a2_arg18)
        Dim a2_arg19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        a2.Add(a2_arg19)
        Dim a2_arg20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        a2.Add(a2_arg20)
        Dim a2_arg21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        a2.Add(a2_arg21)
        Dim a2_arg22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        a2.Add(a2_arg22)
        Dim a2_arg23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        a2.Add(a2_arg23)
        Dim a2_arg24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        a2.Add(a2_arg24)
        Dim a2_arg25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        a2.Add(a2_arg25)
        Dim a2_arg26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        a2.Add(a2_arg26)
        Dim a2_arg27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        a2.Add(a2_arg27)
        Dim a2_arg28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        a2.Add(a2_arg28)
        Dim a2_arg29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        a2.Add(a2_arg29)
        Dim a2_arg30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)
        a2.Add(a2_arg30)

        ' Registering the action only after all thirty Adds means it never sits in _actions with a
        ' partial parameter list.
        _actions.Add(a2)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Median"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Must equal the subject type id passed to the action's base constructor and tested in
            ' CanHandle, or the action and resolver describe different subjects.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Matches the result type id passed to the action's base constructor.
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.median"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Reuses the Shared Id, so the "excel.median" key can be read without an instance and
            ' both always agree.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "median"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_median
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes "worksheetfunction", the given attributes, the worksheet-function subject
            ' type id and the Double result type id, in that order.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, cyrevan.script.common.DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Ignores resolver, scope and context and decides only from accessor.prev.result.TypeId,
        ''' so accessor.prev and its result must be set. If the earlier step produced a value of
        ''' ExcelWorksheetFunctionType.Id, it returns True; a value of any other type id, such as
        ''' DoubleType.Id, gives False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Class
