' Sixteen resolvers turn the script names xlDialogSearch through xlDialogSort into fixed integers,
' with ExcelXlBuiltInDialogType as the subject type and IntegerType as the result type. Each class
' is exported through MEF under the IElementResolver contract, so a composition container that
' imports that contract can find it. In InitializeMetadata each resolver registers one nested
' action. That action accepts only an accessor with no parameters. When it runs, it writes a
' hard-coded integer onto the accessor, marks the accessor resolved and returns the same value.
' The classes share no state, and each depends only on its own literals.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute publishes this class under the IElementResolver contract, so MEF creates it
''' wherever that contract is imported. Without the attribute, composition would not supply this
''' resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSearchResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Adds exactly one action, flagged Getable, to the inherited _actions collection. Its
    ''' CanHandle test requires zero parameters, so xlDialogSearch is served only as a bare value,
    ''' and a use with arguments finds no action here that accepts it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    ''' <summary>
    ''' The script-facing name. Id below is this string lowered and prefixed, and the two must be
    ''' kept in step by hand because neither is computed from the other.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSearch"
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
    ''' Shared, so callers can read the identifier without an instance. It is the fixed prefix
    ''' excel.xlbuiltindialog. followed by the lowered Name, e.g. xlDialogSearch gives
    ''' excel.xlbuiltindialog.xldialogsearch.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogsearch"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance's type id and the static identifier can never differ.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this file reports the same image key, constant.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Because this class is nested, its name can repeat in every resolver below without a clash,
    ''' and each outer class owns its own copy.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the action name noparam, the given attributes, and the subject and result
            ' type ids that the outer resolver also reports through SubjectTypeIds and
            ' ResultTypeIds. If one side is edited alone, the action and its resolver will
            ' disagree on types.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts the accessor only when it carries no parameters. Any argument list makes
            ' this return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The outcome depends only on the literal. IntegerType.Result(731) is stored in
        ''' accessor.result, accessor.resolved is set to True, and then that same stored object is
        ''' returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            accessor.result = IntegerType.Result(731)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Matches xlDialogSearchResolver in structure, and differs only in Name, Id and the integer that
''' Execute returns.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSelectSpecialResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers a single action, which claims every parameterless read of xlDialogSelectSpecial.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSelectSpecial"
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
    ''' xlDialogSelectSpecial is lowered and prefixed to give
    ''' excel.xlbuiltindialog.xldialogselectspecial.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogselectspecial"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The only gate on this action is the parameter count. Resolver, scope and context
            ' have no effect on the answer.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Execute does not recheck the parameter count. It writes IntegerType.Result(132) whatever
        ''' the accessor holds, so the zero-parameter rule exists only in CanHandle.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            accessor.result = IntegerType.Result(132)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for the name xlDialogSendMail. It uses the same subject and result type pair as the
''' classes above.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSendMailResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSendMail"
        End Get
    End Property

    ''' <summary>
    ''' The declared result type, IntegerType.Id, matches the kind of value that IntegerType.Result
    ''' builds in Execute.
    ''' </summary>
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
            ' Lowered and prefixed form of xlDialogSendMail. TypeId returns this same string.
            Return "excel.xlbuiltindialog.xldialogsendmail"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reading xlDialogSendMail with no arguments yields IntegerType.Result(189). The accessor
        ''' keeps that value with resolved set to True, and the same object is the return value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            accessor.result = IntegerType.Result(189)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSeriesAxes, built on the same one-action pattern.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSeriesAxesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSeriesAxes"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' ExcelXlBuiltInDialogType.Id is the subject shared by all sixteen resolvers in this file,
    ''' which places this one in the same group as its siblings.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogseriesaxes"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params decides everything. For example, xlDialogSeriesAxes with one argument
            ' gets False here.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed result 460. Its neighbours 461 and 462, used by the SeriesX and SeriesY
            ' resolvers further down, are separate literals, so changing one does not change the
            ' others.
            accessor.result = IntegerType.Result(460)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSeriesOptions. Its metadata and action mirror those of the resolvers above
''' it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSeriesOptionsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action's attributes come only from this Getable argument. The nested constructor
        ' forwards them unchanged to ElementResolverAction.
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSeriesOptions"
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
            ' excel.xlbuiltindialog. plus the lowered xlDialogSeriesOptions.
            Return "excel.xlbuiltindialog.xldialogseriesoptions"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A parameterless read produces IntegerType.Result(557), which is recorded on the
            ' accessor before it is returned.
            accessor.result = IntegerType.Result(557)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSeriesOrder.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSeriesOrderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSeriesOrder"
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
            ' This Id must stay unique among the exported resolvers, since it is the only
            ' per-class identifier besides Name. Here it is the lowered xlDialogSeriesOrder under
            ' the shared prefix.
            Return "excel.xlbuiltindialog.xldialogseriesorder"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids passed here repeat those of the outer resolver,
            ' ExcelXlBuiltInDialogType.Id and IntegerType.Id.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 466, wrapped by IntegerType.Result. The accessor is marked resolved before
            ' it is returned.
            accessor.result = IntegerType.Result(466)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSeriesShape.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSeriesShapeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSeriesShape"
        End Get
    End Property

    ''' <summary>
    ''' Integer result type, consistent with the IntegerType.Result value that Execute produces.
    ''' </summary>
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
            Return "excel.xlbuiltindialog.xldialogseriesshape"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when there are zero parameters. The False branch covers every
            ' other case.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value for xlDialogSeriesShape is the literal 504. No lookup or computation is
            ' involved.
            accessor.result = IntegerType.Result(504)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSeriesX. Its literal, 461, sits between those of SeriesAxes (460) and
''' SeriesY (462).
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSeriesXResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSeriesX"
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
            ' Lowered xlDialogSeriesX under the excel.xlbuiltindialog. prefix gives
            ' excel.xlbuiltindialog.xldialogseriesx.
            Return "excel.xlbuiltindialog.xldialogseriesx"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Stores IntegerType.Result(461) on the accessor, sets resolved and returns the stored
            ' object, in that order.
            accessor.result = IntegerType.Result(461)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSeriesY.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSeriesYResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One Getable action is added to _actions. No other action is present to handle a use with
        ' parameters.
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSeriesY"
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
            ' excel.xlbuiltindialog.xldialogseriesy, the lowered Name under the shared prefix.
            Return "excel.xlbuiltindialog.xldialogseriesy"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Answer for xlDialogSeriesY is 462, independent of the SeriesX value just above.
            accessor.result = IntegerType.Result(462)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSetBackgroundPicture.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSetBackgroundPictureResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSetBackgroundPicture"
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
            ' The whole Name is lowered, so xlDialogSetBackgroundPicture becomes
            ' excel.xlbuiltindialog.xldialogsetbackgroundpicture.
            Return "excel.xlbuiltindialog.xldialogsetbackgroundpicture"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The parameter-count check is the only condition. An accessor with any argument is
            ' refused.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Fixed value 509, wrapped by IntegerType.Result so the result has the integer type
            ' declared by ResultTypeIds.
            accessor.result = IntegerType.Result(509)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSetPrintTitles.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSetPrintTitlesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' The script name that this resolver answers to. Id below is derived from it by hand.
            Return "xlDialogSetPrintTitles"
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
            Return "excel.xlbuiltindialog.xldialogsetprinttitles"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' noparam is the action name. The Getable flag arrives through attributes from
            ' InitializeMetadata.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Yields IntegerType.Result(23) for a parameterless read of xlDialogSetPrintTitles.
            accessor.result = IntegerType.Result(23)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSetUpdateStatus.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSetUpdateStatusResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSetUpdateStatus"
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
            ' Prefix plus the lowered name gives excel.xlbuiltindialog.xldialogsetupdatestatus.
            Return "excel.xlbuiltindialog.xldialogsetupdatestatus"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Returns 159. Setting resolved on the accessor records the outcome there as well as
            ' in the return value.
            accessor.result = IntegerType.Result(159)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogShowDetail.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogShowDetailResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogShowDetail"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same subject type as every resolver in this file.
            Return ExcelXlBuiltInDialogType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlbuiltindialog.xldialogshowdetail"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only accepted shape. For example, xlDialogShowDetail(1) is
            ' refused.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The constant for xlDialogShowDetail is 204.
            accessor.result = IntegerType.Result(204)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogShowToolbar.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogShowToolbarResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogShowToolbar"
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
            ' Lowered xlDialogShowToolbar under the shared prefix.
            Return "excel.xlbuiltindialog.xldialogshowtoolbar"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Parameterless use yields IntegerType.Result(220). The result and the resolved flag
            ' are both set before returning.
            accessor.result = IntegerType.Result(220)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSize.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSizeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSize"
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
            ' The shortest Id in the file: excel.xlbuiltindialog. followed by xldialogsize.
            Return "excel.xlbuiltindialog.xldialogsize"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a bare read of xlDialogSize with no arguments.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Writes IntegerType.Result(261). Execute performs no validation of its own.
            accessor.result = IntegerType.Result(261)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolver for xlDialogSort, the last class in the file. It follows exactly the same one-action
''' pattern as the others.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDialogSortResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a0 = New action_noparam(ResolverActionAttributes.Getable)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDialogSort"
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
            ' xlDialogSort lowered and prefixed gives excel.xlbuiltindialog.xldialogsort.
            Return "excel.xlbuiltindialog.xldialogsort"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' The type ids match this resolver's SubjectTypeIds and ResultTypeIds, as in every
            ' nested action above.
            MyBase.New("noparam", attributes, ExcelXlBuiltInDialogType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A parameterless read of xlDialogSort returns IntegerType.Result(39), and the
            ' accessor is left with that result and resolved set to True.
            accessor.result = IntegerType.Result(39)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
