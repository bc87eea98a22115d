' Describes the "ImSum" resolver, which MEF exports as an IElementResolver. Its subject is the
' Excel worksheet-function type and its result is the string type. InitializeMetadata builds a
' single nested action carrying thirty positional parameters and registers it in the inherited
' _actions collection. When a script is resolved, that action's CanHandle decides whether the
' action applies by checking the type of the previous element's result. The resolver and its
' action report the same subject and result type ids, so the two descriptions stay consistent.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Partial Public Class ImSumResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Runs as the base class's metadata hook and builds the one action this resolver offers. Every
    ''' parameter is built the same way, with the Id object type and False as the third constructor
    ''' argument.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Passes Nothing for the attributes, so the action gets no ResolverActionAttributes of its
        ' own.
        Dim action As New action_worksheetfunction_imsum(Nothing)
        ' Parameters are added in the order Arg1 to Arg30, and that order is the order the action
        ' holds them. Adding, removing or reordering any of these lines changes the positions that
        ' later arguments map to.
        Dim a1 As IElementResolverParameter = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(a1)
        Dim a2 As IElementResolverParameter = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(a2)
        Dim a3 As IElementResolverParameter = New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action.Add(a3)
        Dim a4 As IElementResolverParameter = New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action.Add(a4)
        Dim a5 As IElementResolverParameter = New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action.Add(a5)
        Dim a6 As IElementResolverParameter = New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action.Add(a6)
        Dim a7 As IElementResolverParameter = New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action.Add(a7)
        Dim a8 As IElementResolverParameter = New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action.Add(a8)
        Dim a9 As IElementResolverParameter = New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action.Add(a9)
        Dim a10 As IElementResolverParameter = New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action.Add(a10)
        Dim a11 As IElementResolverParameter = New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action.Add(a11)
        Dim a12 As IElementResolverParameter = New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action.Add(a12)
        Dim a13 As IElementResolverParameter = New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action.Add(a13)
        Dim a14 As IElementResolverParameter = New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action.Add(a14)
        Dim a15 As IElementResolverParameter = New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action.Add(a15)
        Dim a16 As IElementResolverParameter = New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action.Add(a16)
        Dim a17 As IElementResolverParameter = New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action.Add(a17)
        Dim a18 As IElementResolverParameter = New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action.Add(a18)
        Dim a19 As IElementResolverParameter = New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action.Add(a19)
        Dim a20 As IElementResolverParameter = New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action.Add(a20)
        Dim a21 As IElementResolverParameter = New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action.Add(a21)
        Dim a22 As IElementResolverParameter = New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action.Add(a22)
        Dim a23 As IElementResolverParameter = New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action.Add(a23)
        Dim a24 As IElementResolverParameter = New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action.Add(a24)
        Dim a25 As IElementResolverParameter = New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action.Add(a25)
        Dim a26 As IElementResolverParameter = New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action.Add(a26)
        Dim a27 As IElementResolverParameter = New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action.Add(a27)
        Dim a28 As IElementResolverParameter = New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action.Add(a28)
        Dim a29 As IElementResolverParameter = New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action.Add(a29)
        Dim a30 As IElementResolverParameter = New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action.Add(a30)
        ' Registers the fully built action once, after all thirty parameters have been added, so
        ' nothing that reads _actions sees it half-filled.
        _actions.Add(action)
    End Sub
#Region " Resolver "
    Public Overrides ReadOnly Property Name As String
        Get
            Return "ImSum"
        End Get
    End Property
    ''' <summary>
    ''' Must match the subject type id that the nested action passes to its base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property
    ''' <summary>
    ''' The result type is StringType.Id. The action's constructor repeats this value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return StringType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared so callers can get the key without an instance. TypeId returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.imsum"
        End Get
    End Property
    ''' <summary>
    ''' Delegates to the shared Id, so the instance key and the static key cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ImSumResolver.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "imsum"
        End Get
    End Property
#End Region
    Partial Public Class action_worksheetfunction_imsum
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Hands the base class the action name "worksheetfunction", the attributes, and the
            ' subject and result type ids, in that order.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub
        ''' <summary>
        ''' The resolver, scope and context arguments are not used. Only accessor.prev is inspected.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' For example, if the previous element produced ExcelWorksheetFunctionType.Id the
            ' action accepts, and if it produced StringType.Id it rejects. If accessor.prev or its
            ' result is Nothing, this comparison throws instead of returning False.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
    End Class
End Class
