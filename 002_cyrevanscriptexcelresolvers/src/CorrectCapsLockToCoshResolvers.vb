' Script elements for four Excel members (two AutoCorrect flags and two WorksheetFunction calls)
' are exposed here, each as a resolver class exported through MEF as an IElementResolver. Each
' resolver registers exactly one nested action in InitializeMetadata and advertises the subject
' type it applies to and the result type it yields. At evaluation time the action's CanHandle
' checks the type id of the previous element's result, and Execute late-binds to that element's
' underlying Excel object. Execute then stores the outcome in the accessor and marks it resolved
' so that the next element in the chain can build on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.excel
Imports cyrevan.script.common

' Excel.AutoCorrect
' CorrectCapsLock
<Export(GetType(IElementResolver))> _
Public Class CorrectCapsLockResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Runs when the base resolver builds its metadata. This resolver needs only the one action,
    ''' and it takes no parameters because it is a property get or set.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The 0 is passed as the action's ResolverActionAttributes value, and the same value is
        ' used by all four resolvers.
        Dim action_autocorrect_correctcapslock As New action_autocorrect_correctcapslock(0)
        MyBase._actions.Add(action_autocorrect_correctcapslock)
    End Sub

    ''' <summary>
    ''' Script-facing member name that this resolver answers to.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CorrectCapsLock"
        End Get
    End Property

    ''' <summary>
    ''' Only elements whose result is the AutoCorrect type can precede this member, matching the
    ''' check in CanHandle below.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAutoCorrectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declares a Boolean result, which is what the get branch of Execute produces via
    ''' BooleanType.Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so that other code can refer to the resolver's id without an instance, and TypeId
    ''' returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.correctcapslock"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Key of the image associated with this resolver.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "correctcapslock"
        End Get
    End Property

    ''' <summary>
    ''' The action does the real work. Its constructor records the group name and the subject and
    ''' result type ids passed to the base class.
    ''' </summary>
    Public Class action_autocorrect_correctcapslock
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the call only when the element before it evaluated to an AutoCorrect object, so
        ''' applying it to any other type is rejected before Execute runs.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelAutoCorrectType.Id) Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' A single action serves both reading and assigning the property, and the accessor's
        ''' isSettingValue flag chooses the branch.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            ' Set path, for example a script assigning True. CStr turns the Boolean into the
            ' string "True", which is passed through UndoubleQuotes and assigned to the COM
            ' property as a string.
            If (accessor.isSettingValue) Then
                'execute: eval(). set
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim o As Object = accessor.prev.result.Obj
                ' Late-bound member access on Object is resolved at run time against the Excel
                ' object.
                o.CorrectCapsLock = value
                ' After an assignment the result is the AutoCorrect object itself rather than the
                ' new value, so the chain stays on the same subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'execute: eval(). get
                Dim o As Object = accessor.prev.result.Obj
                ' Get path: reads the current flag from the live object.
                Dim res1 As Object = o.CorrectCapsLock
                ' Wraps the raw COM value as a Boolean script result. Setting resolved tells the
                ' evaluator that this element needs no further resolution.
                accessor.result = BooleanType.Result(res1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class

' CorrectSentenceCap
<Export(GetType(IElementResolver))> _
Public Class CorrectSentenceCapResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Same shape as the caps-lock resolver, with one parameterless action, but bound to the
    ''' CorrectSentenceCap property.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_autocorrect_correctsentencecap As New action_autocorrect_correctsentencecap(0)
        MyBase._actions.Add(action_autocorrect_correctsentencecap)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "CorrectSentenceCap"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAutoCorrectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.correctsentencecap"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "correctsentencecap"
        End Get
    End Property

    ''' <summary>
    ''' Identical in logic to the caps-lock action except for the property it reads and writes on
    ''' the AutoCorrect object.
    ''' </summary>
    Public Class action_autocorrect_correctsentencecap
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelAutoCorrectType.Id) Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                'execute: eval(). set
                Dim value As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim o As Object = accessor.prev.result.Obj
                ' The value assigned is the string form of the script's Boolean, as in the
                ' caps-lock setter.
                o.CorrectSentenceCap = value
                ' On set the accessor again returns the subject object and not the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'execute: eval(). get
                Dim o As Object = accessor.prev.result.Obj
                Dim res1 As Object = o.CorrectSentenceCap
                accessor.result = BooleanType.Result(res1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class

' Excel.WorksheetFunction
' Correl
<Export(GetType(IElementResolver))> _
Public Class CorrelResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Declares two positional parameters whose order matters. Arg1 is read from accessor.param1
    ''' and Arg2 from accessor.param2 in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_correl As New action_worksheetfunction_correl(0)
        ' ObjectType is used because the argument is passed through to Excel untyped instead of
        ' being converted to a number here.
        action_worksheetfunction_correl.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        action_worksheetfunction_correl.Add(New ElementResolverParameter("Arg2", ObjectType.Id, False))
        MyBase._actions.Add(action_worksheetfunction_correl)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Correl"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    ''' <summary>
    ''' Correl yields a single number, so the result is declared as a Double.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.correl"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "correl"
        End Get
    End Property

    ''' <summary>
    ''' Action for calling Correl on a WorksheetFunction object. It is accepted only after an
    ''' element whose result is that type.
    ''' </summary>
    Public Class action_worksheetfunction_correl
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' This is a method call, not a property, so there is no set branch. Every evaluation calls
        ''' Excel and returns its value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            'execute: eval()
            Dim o As Object = accessor.prev.result.Obj
            ' Each raw parameter is converted by ParseAccessorParam before the call. Swapping the
            ' two lines would swap the arguments passed to Excel.
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim Arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Late-bound call, so a wrong argument type or an Excel error shows up here at run
            ' time, not when the script is parsed.
            Dim res1 As Object = o.Correl(Arg1, Arg2)
            ' Wraps Excel's return value as a Double script result, which is what ResultTypeIds
            ' advertises.
            accessor.result = DoubleType.Result(res1)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

' Cosh
<Export(GetType(IElementResolver))> _
Public Class CoshResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action with one parameter, declared as a Double.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_worksheetfunction_cosh As New action_worksheetfunction_cosh(0)
        ' Unlike Correl's arguments, this one is declared with DoubleType, which describes the
        ' expected input type.
        action_worksheetfunction_cosh.Add(New ElementResolverParameter("Arg1", DoubleType.Id, False))
        MyBase._actions.Add(action_worksheetfunction_cosh)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Cosh"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.cosh"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "cosh"
        End Get
    End Property

    ''' <summary>
    ''' Action that calls Cosh on a WorksheetFunction object. Its CanHandle check is the same as the
    ''' one Correl uses.
    ''' </summary>
    Public Class action_worksheetfunction_cosh
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then
                Return True
            End If
            Return False
        End Function


        ''' <summary>
        ''' Like Correl, this has only an evaluation branch, and the subject object comes from the
        ''' previous element's result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As common.IElementResolver, ByVal scope As common.Scope, ByVal context As common.ElementContext, ByVal accessor As common.ElementAccessor) As Object
            'execute: eval()
            Dim o As Object = accessor.prev.result.Obj
            ' Only param1 is read because a single parameter is declared.
            Dim Arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' The parsed argument is handed to Excel's Cosh through late binding, and Excel
            ' computes the value.
            Dim res1 As Object = o.Cosh(Arg1)
            ' The result is wrapped as a Double and marked resolved, and the method returns the
            ' same value it stored in the accessor.
            accessor.result = DoubleType.Result(res1)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
