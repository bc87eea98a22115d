' Defines a resolver, discovered by MEF as an IElementResolver, that takes an Excel
' worksheet-function value and yields a double, under the display name "Skew" and the key
' "excel.skew". InitializeMetadata builds one action holding thirty parameters, Arg1 to Arg30, and
' stores it in the inherited _actions list. The nested action class is built with the same subject
' and result type ids that the resolver's properties report. Its CanHandle decides whether the
' action applies by checking only the type of the previous step's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
<Export(GetType(IElementResolver))>
Partial Public Class SkewResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills _actions with exactly one action. Parameters are attached in the order Arg1, Arg2, …
    ''' Arg30, so that Add order is the order the action exposes them.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Uses ResolverActionAttributes.None; the constructor supplies the "worksheetfunction"
        ' name and the subject and result type ids.
        Dim action_worksheetfunction_skew As New action_worksheetfunction_skew(ResolverActionAttributes.None)
        ' All thirty parameters are built the same way, with ObjectType.Id and False, and differ
        ' only in the number in their name. To add or remove one, keep the name sequence and Add
        ' order in step.
        Dim action_worksheetfunction_skew_Arg1 As New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg1)
        Dim action_worksheetfunction_skew_Arg2 As New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg2)
        Dim action_worksheetfunction_skew_Arg3 As New ElementResolverParameter("Arg3", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg3)
        Dim action_worksheetfunction_skew_Arg4 As New ElementResolverParameter("Arg4", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg4)
        Dim action_worksheetfunction_skew_Arg5 As New ElementResolverParameter("Arg5", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg5)
        Dim action_worksheetfunction_skew_Arg6 As New ElementResolverParameter("Arg6", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg6)
        Dim action_worksheetfunction_skew_Arg7 As New ElementResolverParameter("Arg7", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg7)
        Dim action_worksheetfunction_skew_Arg8 As New ElementResolverParameter("Arg8", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg8)
        Dim action_worksheetfunction_skew_Arg9 As New ElementResolverParameter("Arg9", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg9)
        Dim action_worksheetfunction_skew_Arg10 As New ElementResolverParameter("Arg10", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg10)
        Dim action_worksheetfunction_skew_Arg11 As New ElementResolverParameter("Arg11", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg11)
        Dim action_worksheetfunction_skew_Arg12 As New ElementResolverParameter("Arg12", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg12)
        Dim action_worksheetfunction_skew_Arg13 As New ElementResolverParameter("Arg13", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg13)
        Dim action_worksheetfunction_skew_Arg14 As New ElementResolverParameter("Arg14", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg14)
        Dim action_worksheetfunction_skew_Arg15 As New ElementResolverParameter("Arg15", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg15)
        Dim action_worksheetfunction_skew_Arg16 As New ElementResolverParameter("Arg16", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg16)
        Dim action_worksheetfunction_skew_Arg17 As New ElementResolverParameter("Arg17", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg17)
        Dim action_worksheetfunction_skew_Arg18 As New ElementResolverParameter("Arg18", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg18)
        Dim action_worksheetfunction_skew_Arg19 As New ElementResolverParameter("Arg19", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg19)
        Dim action_worksheetfunction_skew_Arg20 As New ElementResolverParameter("Arg20", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg20)
        Dim action_worksheetfunction_skew_Arg21 As New ElementResolverParameter("Arg21", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg21)
        Dim action_worksheetfunction_skew_Arg22 As New ElementResolverParameter("Arg22", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg22)
        Dim action_worksheetfunction_skew_Arg23 As New ElementResolverParameter("Arg23", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg23)
        Dim action_worksheetfunction_skew_Arg24 As New ElementResolverParameter("Arg24", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg24)
        Dim action_worksheetfunction_skew_Arg25 As New ElementResolverParameter("Arg25", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg25)
        Dim action_worksheetfunction_skew_Arg26 As New ElementResolverParameter("Arg26", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg26)
        Dim action_worksheetfunction_skew_Arg27 As New ElementResolverParameter("Arg27", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg27)
        Dim action_worksheetfunction_skew_Arg28 As New ElementResolverParameter("Arg28", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg28)
        Dim action_worksheetfunction_skew_Arg29 As New ElementResolverParameter("Arg29", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg29)
        Dim action_worksheetfunction_skew_Arg30 As New ElementResolverParameter("Arg30", ObjectType.Id, False)
        action_worksheetfunction_skew.Add(action_worksheetfunction_skew_Arg30)
        ' Added only after all thirty parameters are attached, so the action is complete when it
        ' appears in _actions.
        _actions.Add(action_worksheetfunction_skew)
    End Sub

    ''' <summary>
    ''' Fixed display name for the resolver; it is separate from the lookup key returned by Id.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Skew"
        End Get
    End Property

    ''' <summary>
    ''' Returns the same subject type id that the action passes to its base constructor; change both
    ''' together so the resolver and its action agree.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Matches the DoubleType.Id result passed in the action constructor, so the resolver and its
    ''' action report the same result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can read the key "excel.skew" without an instance; TypeId returns this
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.skew"
        End Get
    End Property

    ''' <summary>
    ''' Forwards to the shared Id, so the instance key and the shared key cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns the single key "skew" as a plain string.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "skew"
        End Get
    End Property

    Partial Public Class action_worksheetfunction_skew
        Inherits ElementResolverAction


        ''' <summary>
        ''' Passes the action name "worksheetfunction", the given attributes, the subject type id
        ''' and the result type id to ElementResolverAction, in that order.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        ''' <summary>
        ''' Ignores resolver, scope and context and looks only at the type of accessor.prev.result,
        ''' so accessor.prev and its result must be set. For example, a previous result whose TypeId
        ''' equals ExcelWorksheetFunctionType.Id gives True, and any other TypeId, such as
        ''' DoubleType.Id, gives False.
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
