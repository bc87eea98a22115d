' Gives script names for link-related values, each as an element resolver that MEF discovers
' through its Export attribute as an IElementResolver. XlLinkInfoResolver and
' XlLinkInfoTypeResolver take an Excel subject and produce a Result that carries only a TypeId for
' a link-info or link-info-type object. Every other resolver takes a link, link-info,
' link-info-type or link-status subject and resolves to a fixed integer. Each resolver fills its
' inherited _actions list in InitializeMetadata with one nested action_noparam. That action
' accepts a reference only when it has no parameters, and its Execute stores the Result on the
' accessor, marks the accessor resolved and returns the stored value without reading scope or
' context.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Resolves xlSubscribers on a link subject (ExcelXlLinkType) to the integer 6.
''' xlLinkInfoSubscribersResolver further down also yields 6, but it sits on the link-info-type
''' subject and has a different Id, so the two stay separate entries.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlSubscribersResolver : Inherits AbstractExcelResolver
    ''' <summary>
    ''' Empty parameterless constructor, so MEF can create the exported instance. All per-resolver
    ''' setup happens in InitializeMetadata instead.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Adds exactly one action to the inherited _actions list. It is flagged Constant, as in every
    ''' fixed-integer resolver in this file, whereas the two object-producing resolvers pass None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam = New xlSubscribersResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSubscribers"
        End Get
    End Property
    ''' <summary>
    ''' Matches the result type given to the action's base constructor, so the outer resolver and
    ''' its only action describe the same output type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject here is the link type, not the link-info type used by the next few resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkType.Id
        End Get
    End Property
    ''' <summary>
    ''' Shared, so the Id is available without an instance, and TypeId returns the same string
    ''' through the instance contract. The string is a subject prefix followed by the lowercased
    ''' Name: excel.xllink plus xlsubscribers gives excel.xllink.xlsubscribers.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllink.xlsubscribers"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Image key shared by all the constant resolvers here; XlLinkInfoResolver and
    ''' XlLinkInfoTypeResolver supply their own keys.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' This resolver's only action. The base constructor receives the action name noparam, the
    ''' attributes chosen in InitializeMetadata, the subject type id and the result type id, in that
    ''' order.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlLinkType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only a bare reference. If the accessor carries any parameters, this returns
        ''' False and the action is not used for that reference.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Ignores resolver, scope and context. Each call builds a fresh IntegerType.Result(6),
        ''' stores it in accessor.result, sets resolved, and returns what was stored.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlEditionDate on a link-info subject to the fixed integer 2. Its Id,
''' excel.xllinkinfo.xleditiondate, extends the Id of XlLinkInfoResolver below, which is the
''' resolver that produces a link-info value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlEditionDateResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    ''' <summary>
    ''' With a single action registered, a reference that passes arguments to xlEditionDate has no
    ''' action willing to handle it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam = New xlEditionDateResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlEditionDate"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' Ties the constant to the link-info subject, the same id passed as the subject argument to
    ''' the action's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkInfoType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkinfo.xleditiondate"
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
            ' Subject ExcelXlLinkInfoType.Id and result IntegerType.Id mirror the outer
            ' SubjectTypeIds and ResultTypeIds properties.
            MyBase.New("noparam", attributes, ExcelXlLinkInfoType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Has0Params is the only test. Any argument count above zero leads to rejection, whatever
        ''' the arguments are.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Worked case: a bare xlEditionDate reference on a link-info value reaches here. The
        ''' number 2 is wrapped by IntegerType.Result, written to accessor.result, and resolved is
        ''' set True before the same object is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(2)
            accessor.result = result
            ' The flag is set after the result is stored, so the accessor already holds its value
            ' by the time it is marked resolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' XlLinkInfo
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLinkInfoResolver : Inherits AbstractExcelResolver
    ''' <summary>
    ''' Maps the Excel root subject to a link-info object instead of a number. Its result type
    ''' equals the subject type of xlEditionDate, xlLinkInfoStatus and xlUpdateState, which connects
    ''' an Excel subject to those constants.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The action is flagged None rather than Constant, because the result is a new typed object
    ''' rather than an integer literal.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a_noparam = New XlLinkInfoResolver.action_noparam(ResolverActionAttributes.None)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlLinkInfo"
        End Get
    End Property
    ''' <summary>
    ''' Declares the link-info type as the output, which is the TypeId that Execute sets on its
    ''' Result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlLinkInfoType.Id
        End Get
    End Property
    ''' <summary>
    ''' Subject is the Excel root type, so this name is looked up on an Excel value rather than on a
    ''' link-related one.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkinfo"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Uses its own image key, xllinkinfo, instead of the constant key used by the integer
    ''' resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xllinkinfo"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The argument order matches the constant actions, but the values differ: ExcelType.Id
            ' is the subject and ExcelXlLinkInfoType.Id the result.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLinkInfoType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Builds an empty Result and sets only its TypeId, with no payload attached. The constant
        ''' resolvers that take this type as subject never read the accessor's input; they return
        ''' fixed numbers.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = New Result()
            ' TypeId is the only field set, and it carries the same id that ResultTypeIds declares
            ' for this resolver.
            result.TypeId = ExcelXlLinkInfoType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkInfoStatus on a link-info subject to the fixed integer 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkInfoStatusResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Registers one Constant action, the same pattern as the other link-info constants.
        Dim a_noparam = New xlLinkInfoStatusResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkInfoStatus"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkInfoType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Example of the Id pattern: the prefix excel.xllinkinfo, a dot, and the lowercased
            ' name xllinkinfostatus give excel.xllinkinfo.xllinkinfostatus.
            Return "excel.xllinkinfo.xllinkinfostatus"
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
            MyBase.New("noparam", attributes, ExcelXlLinkInfoType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Rejects any reference that passes parameters, so xlLinkInfoStatus(x) is never handled
        ''' here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Returns IntegerType.Result(3) regardless of which link-info value is the subject; the
        ''' accessor receives the value and the resolved flag.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlUpdateState on a link-info subject to the fixed integer 1, the smallest of the
''' link-info constants in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlUpdateStateResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One Constant action; any argument-taking form of xlUpdateState would need a second
        ' action added to _actions here.
        Dim a_noparam = New xlUpdateStateResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlUpdateState"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Same link-info subject as xlEditionDate and xlLinkInfoStatus; the three are told
            ' apart by Name and Id, not by subject.
            Return ExcelXlLinkInfoType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkinfo.xlupdatestate"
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
            MyBase.New("noparam", attributes, ExcelXlLinkInfoType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Zero parameters is required; a call with one or more arguments is declined.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Writes IntegerType.Result(1) to the accessor, marks it resolved, and returns
        ''' accessor.result instead of the local variable.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkInfoOLELinks to the fixed integer 2 on the link-info-type subject. xlEditionDate
''' and xlLinkStatusMissingSheet also yield 2, so values repeat across groups and only Name, subject
''' and Id keep the resolvers distinct.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkInfoOLELinksResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Constant action, the same as the other link-info-type members.
        Dim a_noparam = New xlLinkInfoOLELinksResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkInfoOLELinks"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is ExcelXlLinkInfoTypeType, the type produced by XlLinkInfoTypeResolver
            ' below, not the link-info type.
            Return ExcelXlLinkInfoTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix excel.xllinkinfotype plus the lowercased name gives
            ' excel.xllinkinfotype.xllinkinfoolelinks.
            Return "excel.xllinkinfotype.xllinkinfoolelinks"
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
            ' The subject argument must be the link-info-type id to agree with the outer
            ' SubjectTypeIds; the result is an integer.
            MyBase.New("noparam", attributes, ExcelXlLinkInfoTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Same bare-reference gate; parameters cause rejection.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Produces IntegerType.Result(2) on every call; nothing from the subject affects the
        ''' number.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkInfoPublishers on the link-info-type subject to the fixed integer 5.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkInfoPublishersResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' A single Constant action is added, so _actions for this resolver holds exactly one
        ' entry.
        Dim a_noparam = New xlLinkInfoPublishersResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkInfoPublishers"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkInfoTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Id built from the link-info-type prefix and the lowercased name
            ' xllinkinfopublishers.
            Return "excel.xllinkinfotype.xllinkinfopublishers"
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
            MyBase.New("noparam", attributes, ExcelXlLinkInfoTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Returns True only for a zero-parameter accessor.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Stores IntegerType.Result(5) on the accessor and flags it resolved. The returned object
        ''' is the one now held in accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkInfoSubscribers on the link-info-type subject to 6, the same number
''' xlSubscribersResolver gives on the link subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkInfoSubscribersResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One Constant action, mirroring the other link-info-type resolvers.
        Dim a_noparam = New xlLinkInfoSubscribersResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkInfoSubscribers"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Link-info-type subject, which is what separates this resolver from
            ' xlSubscribersResolver despite the equal value.
            Return ExcelXlLinkInfoTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkinfotype.xllinkinfosubscribers"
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
            MyBase.New("noparam", attributes, ExcelXlLinkInfoTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Accepts the bare name only; any arguments lead to False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Builds IntegerType.Result(6), records it on the accessor, marks it resolved and returns
        ''' it.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' XlLinkInfoType
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlLinkInfoTypeResolver : Inherits AbstractExcelResolver
    ''' <summary>
    ''' Maps the Excel root subject to a link-info-type object. Its result type is the subject type
    ''' of the xlLinkInfoOLELinks, xlLinkInfoPublishers and xlLinkInfoSubscribers constants.
    ''' </summary>
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Flagged None, like XlLinkInfoResolver, because it yields a typed object rather than a
        ' fixed integer.
        Dim a_noparam = New XlLinkInfoTypeResolver.action_noparam(ResolverActionAttributes.None)
        _actions.Add(a_noparam)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlLinkInfoType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The declared output is ExcelXlLinkInfoTypeType.Id, which Execute copies into the
            ' Result's TypeId.
            Return ExcelXlLinkInfoTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkinfotype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Own image key, xllinkinfotype, rather than the constant key.
            Return "xllinkinfotype"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlLinkInfoTypeType.Id, the same pairing as the
            ' outer properties.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlLinkInfoTypeType.Id)
        End Sub
        ''' <summary>
        ''' Zero parameters required, as with every action here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Creates a new Result each call with only TypeId set. No state is kept between calls, and
        ''' scope and context are unused.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = New Result()
            result.TypeId = ExcelXlLinkInfoTypeType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkStatusCopiedValues on the link-status subject to 10, the largest constant in this
''' file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkStatusCopiedValuesResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Each link-status resolver follows this pattern: one Constant action registered here.
        Dim a_noparam = New xlLinkStatusCopiedValuesResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkStatusCopiedValues"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' All link-status resolvers share the ExcelXlLinkStatusType subject and differ only in
            ' Name, Id and the number returned.
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' Prefix excel.xllinkstatus, a dot, and the lowercased name xllinkstatuscopiedvalues.
            Return "excel.xllinkstatus.xllinkstatuscopiedvalues"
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
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Rejects references with parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Returns IntegerType.Result(10) after storing it on the accessor and marking it resolved.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(10)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkStatusIndeterminate on the link-status subject to the fixed integer 5.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkStatusIndeterminateResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One Constant action, as in the other link-status resolvers.
        Dim a_noparam = New xlLinkStatusIndeterminateResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkStatusIndeterminate"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkstatus.xllinkstatusindeterminate"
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
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only a zero-parameter reference passes.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Stores IntegerType.Result(5), flags the accessor resolved, and returns the stored value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkStatusInvalidName on the link-status subject to the fixed integer 7.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkStatusInvalidNameResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' A single Constant action is registered.
        Dim a_noparam = New xlLinkStatusInvalidNameResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkStatusInvalidName"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkstatus.xllinkstatusinvalidname"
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
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' A parameter count above zero makes this return False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Produces IntegerType.Result(7) through the same store, flag and return steps as every
        ''' constant action here.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(7)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkStatusMissingFile on the link-status subject to 1, the same number xlUpdateState
''' gives on the link-info subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkStatusMissingFileResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One Constant action only.
        Dim a_noparam = New xlLinkStatusMissingFileResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkStatusMissingFile"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkstatus.xllinkstatusmissingfile"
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
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Bare reference required.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Stores IntegerType.Result(1) and marks the accessor resolved before returning it.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkStatusMissingSheet on the link-status subject to the fixed integer 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkStatusMissingSheetResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One Constant action only.
        Dim a_noparam = New xlLinkStatusMissingSheetResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkStatusMissingSheet"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkstatus.xllinkstatusmissingsheet"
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
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Declines any accessor with parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Returns IntegerType.Result(2) via the accessor, with resolved set True.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkStatusNotStarted on the link-status subject to the fixed integer 6.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkStatusNotStartedResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One Constant action only.
        Dim a_noparam = New xlLinkStatusNotStartedResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkStatusNotStarted"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkstatus.xllinkstatusnotstarted"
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
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Only the zero-parameter form is accepted.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Stores IntegerType.Result(6) on the accessor, flags it resolved and returns it.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Resolves xlLinkStatusOK on the link-status subject to 0, the only zero constant in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLinkStatusOKResolver : Inherits AbstractExcelResolver
    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' One Constant action, like the other link-status resolvers.
        Dim a_noparam = New xlLinkStatusOKResolver.action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(a_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlLinkStatusOK"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlLinkStatusType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xllinkstatus.xllinkstatusok"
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
            MyBase.New("noparam", attributes, ExcelXlLinkStatusType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Bare reference only; arguments cause rejection.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function
        ''' <summary>
        ''' Zero is an ordinary value here. IntegerType.Result(0) is stored and the accessor is
        ''' marked resolved exactly as for nonzero constants, so the resolved flag, not the number,
        ''' shows that the reference was handled.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
