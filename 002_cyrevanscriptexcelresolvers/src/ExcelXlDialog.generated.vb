' Exposes a set of fixed integer constants to the script engine, one resolver class per constant,
' each exported through MEF as an IElementResolver so a composition container can find it without
' hand registration. Every class follows the same path: InitializeMetadata puts a single nested
' action_noparam into the inherited _actions list, and the read-only properties describe the
' element by display name, a lowercase Id under the excel.xlbuiltindialog prefix, the integer
' result type and the built-in dialog subject type. The action accepts only accessors with no
' parameters. When it runs, Execute wraps the class's fixed number with IntegerType.Result, stores
' it on the accessor, marks the accessor resolved and returns that same object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract. A container whose
''' catalog covers this assembly finds it by that contract and not by the class name, so removing
''' the attribute hides the constant from scripts without any build error.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogSortSpecialResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the only action this class defines, so this resolver offers just the parameterless
    ''' form. The attributes value goes to the action unchanged.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        _actions.Add(noparam)
    End Sub

    ''' <summary>
    ''' This is the name used in scripts. Id below is the same text lowercased behind the
    ''' excel.xlbuiltindialog. prefix, so renaming one without the other breaks that correspondence.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSortSpecial"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can read xlDialogSortSpecialResolver.Id without an instance. TypeId
    ''' returns it, which keeps the static key and the instance key equal.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogsortspecial"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' The type is nested inside each resolver, so every outer class has its own distinct
    ''' action_noparam type even though all of them share the name and shape.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action key "noparam", the caller's attributes, and then the same dialog
            ' and integer type ids that the outer class reports as SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only an access with no parameters; any argument makes this return False.
            ' Because no other action is registered in this class, the resolver then has nothing
            ' to offer for that access.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked example: a zero-parameter access makes CanHandle return True, and then this
            ' stores IntegerType.Result(192) on the accessor, sets resolved and returns that same
            ' object. The caller therefore sees the value both on the accessor and as the return
            ' value.
            accessor.result = IntegerType.Result(192)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This uses the same MEF export as every other resolver here. Each class is a separate part, so
''' removing or renaming one affects only its own constant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDialogSplitResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Keeps the action in the inherited _actions list; nothing else in this class reads or changes
    ''' that list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSplit"
        End Get
    End Property

    ''' <summary>
    ''' Declares integer as the result type, which agrees with the IntegerType.Result call in
    ''' Execute. If one is changed without the other, the declared result type and the produced
    ''' result type no longer match.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Ties this constant to ExcelXlBuiltInDialogType.Id, which is the same subject id that
            ' the nested action passes to its base.
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogsplit"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The result is fixed at 137. The resolver, scope and context arguments are not read,
            ' so the outcome depends only on CanHandle having accepted the access.
            accessor.result = IntegerType.Result(137)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogStandardFontResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        _actions.Add(noparam)
    End Sub

    ''' <summary>
    ''' Name and Id differ only in case and prefix: xlDialogStandardFont becomes
    ''' excel.xlbuiltindialog.xldialogstandardfont.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogStandardFont"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogstandardfont"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file returns the same literal "constant" here, so all of them share
    ''' one image key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params is the only test made here; the subject, scope and context play no part
            ' in the decision.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Nothing is cached in this class, so each call asks IntegerType.Result(190) for the
            ' value again before storing it on the accessor.
            accessor.result = IntegerType.Result(190)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogStandardWidthResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Creates the action with RelativeOnly. The flag is stored by the action's base class and
        ' is not checked anywhere in this file.
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogStandardWidth"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogstandardwidth"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so code holding a resolver instance gets
    ''' excel.xlbuiltindialog.xldialogstandardwidth from TypeId without knowing the concrete class.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An access with zero parameters gives True, and one with one or more parameters gives
            ' False; there is no range check beyond that.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' For this class, an access with no arguments resolves to IntegerType.Result(472), and
            ' resolved is set to True only after the result is in place.
            accessor.result = IntegerType.Result(472)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' This is the same single-action setup as the other resolvers. The action instance belongs
        ' to this resolver and is not shared with any other class.
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Returns a single id string, the integer type's, so this resolver declares one
            ' possible result type.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Mirrors the shared Id so that lookups by instance and lookups by class name agree
            ' for xlDialogStyle.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The check uses only the accessor's parameter count, so the same access always gets
            ' the same answer from this method.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The value 44 is the whole behaviour of this resolver. Changing it changes what
            ' scripts receive for xlDialogStyle and nothing else in this file.
            accessor.result = IntegerType.Result(44)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogSubscribeToResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        ' Exactly one action is added to the inherited list here; the outer class itself holds no
        ' other fields.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSubscribeTo"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    ''' <summary>
    ''' The key is literal text and is not built from Name, so xlDialogSubscribeTo and
    ''' excel.xlbuiltindialog.xldialogsubscribeto can only be kept in step by hand.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogsubscribeto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Execute makes no parameter check of its own, so the zero-parameter rule for this
            ' action rests entirely here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The accessor passed in is changed as a side effect: it receives
            ' IntegerType.Result(218) and its resolved flag, and the same result object is also
            ' returned.
            accessor.result = IntegerType.Result(218)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogSubtotalCreateResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The registration is the same as in the other resolvers, so a change to action_noparam's
        ' constructor signature affects every class in this file alike.
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' This is the display name; the matching Id below is
            ' excel.xlbuiltindialog.xldialogsubtotalcreate.
            Return "xlDialogSubtotalCreate"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogsubtotalcreate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any call with parameters is declined, because this resolver defines no action that
            ' takes arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 398. The result is assigned before resolved is set, so once the accessor
            ' reports resolved its result already holds this value.
            accessor.result = IntegerType.Result(398)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogSummaryInfoResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The one action is added here, so after this runs the resolver's own contribution to _actions
    ''' is that single parameterless handler.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSummaryInfo"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This is the shared key for xlDialogSummaryInfo. TypeId returns it, so the static and
            ' instance keys never differ.
            Return "excel.xlbuiltindialog.xldialogsummaryinfo"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when there are no parameters; an access with arguments is left unanswered
            ' by this class.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Returns 474 wrapped by IntegerType.Result. The return type is Object, so callers get
            ' the wrapped result and not a bare number.
            accessor.result = IntegerType.Result(474)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogTableResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds the parameterless action. With no other action present, CanHandle on this action
    ''' decides everything this resolver accepts.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogTable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject id as the nested action's base arguments, so what the resolver declares
            ' and what the action declares agree.
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogtable"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Has0Params gates the call; the resolver argument is ignored even though the
            ' framework passes it in.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 41. Nothing in scope or context can change it, so every accepted access
            ' to xlDialogTable yields the same result.
            accessor.result = IntegerType.Result(41)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogTabOrderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        ' The action is created with RelativeOnly, the same flag every resolver in this file uses.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogTabOrder"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This lowercase key is what TypeId reports for xlDialogTabOrder; the display name
            ' keeps its mixed case.
            Return "excel.xlbuiltindialog.xldialogtaborder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Declines every access that has parameters; only the bare form of this constant
            ' resolves.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 394. The stored result and the returned object are the same value, so a
            ' caller may read either one.
            accessor.result = IntegerType.Result(394)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogTextToColumnsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        ' Like every other class here, this registers a single handler, and its result type
        ' matches ResultTypeIds.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Display name for this constant; it lowercases to the tail of
            ' excel.xlbuiltindialog.xldialogtexttocolumns.
            Return "xlDialogTextToColumns"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogtexttocolumns"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True for zero parameters and False otherwise; no other property of the access is
            ' consulted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Example: a script that reads xlDialogTextToColumns with no arguments passes
            ' CanHandle and receives IntegerType.Result(422), with the accessor marked resolved.
            accessor.result = IntegerType.Result(422)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogUnhideResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        ' One parameterless action is added; the resolver does not offer any form that takes
        ' arguments.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogUnhide"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The declared subject is the built-in dialog type, the same one the action receives
            ' as its subject id.
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogunhide"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This is the only point where an access can be refused; Execute itself assumes it has
            ' already been accepted.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 94. The three steps set the result, mark the accessor resolved and return the
            ' result, and they run in that order without branching.
            accessor.result = IntegerType.Result(94)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogUpdateLinkResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        ' The single action added here defines the whole behaviour of this resolver.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogUpdateLink"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogupdatelink"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returns the shared Id, excel.xlbuiltindialog.xldialogupdatelink, so the instance and
            ' static keys stay in sync.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument count other than zero gives False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed value 201; IntegerType.Result wraps it so that the value carries the integer
            ' type declared in ResultTypeIds.
            accessor.result = IntegerType.Result(201)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogVbaInsertFileResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        ' The single-action setup is the same as in the other resolvers; the action is built once
        ' per call to this method.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogVbaInsertFile"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This is the key for xlDialogVbaInsertFile, written as literal lowercase text.
            Return "excel.xlbuiltindialog.xldialogvbainsertfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The call is accepted only when there are no parameters, so the value can be read
            ' only in its bare form.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 328 regardless of the resolver, scope or context passed in.
            accessor.result = IntegerType.Result(328)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogVbaMakeAddinResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        ' Adds the parameterless action, which is the only way this resolver produces a value.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogVbaMakeAddin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase key for xlDialogVbaMakeAddin; TypeId returns this same string.
            Return "excel.xlbuiltindialog.xldialogvbamakeaddin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any access with arguments returns False here, and this class has no other action
            ' that could accept it.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Stores IntegerType.Result(478) on the accessor, marks the accessor resolved and
            ' hands back the same object.
            accessor.result = IntegerType.Result(478)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))>
Public Class xlDialogVbaProcedureDefinitionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim noparam = New action_noparam(ResolverActionAttributes.RelativeOnly)
        ' The last resolver in the file registers its single action the same way as all the
        ' others.
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogVbaProcedureDefinition"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The key for the longest name in the file keeps the same pattern of prefix plus
            ' lowercased name: excel.xlbuiltindialog.xldialogvbaproceduredefinition.
            Return "excel.xlbuiltindialog.xldialogvbaproceduredefinition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for zero parameters, the same rule as every action in this file.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Yields 330 for an accepted access. Like every Execute here, it does no validation of
            ' its own and depends on CanHandle having run first.
            accessor.result = IntegerType.Result(330)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
