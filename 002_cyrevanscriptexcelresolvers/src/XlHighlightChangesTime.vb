Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Member of the XlHighlightChangesTime group. Its subject is ExcelXlHighlightChangesTimeType,
''' the result type of XlHighlightChangesTimeResolver, so it resolves after that group name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAllChangesResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Registers this resolver's single action, so whether the name is handled depends only on
    ''' action_noparam's CanHandle; HasNoParam marks it as the zero-argument form that yields an
    ''' integer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    ''' <summary>
    ''' Script name this resolver answers to; xlNotYetReviewed and xlSinceMyLastSave follow the same
    ''' pattern and differ only in name, Id and the integer they return.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlAllChanges"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is a plain integer, unlike the group resolver, whose result type is
            ' the group's own type id.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the group type that XlHighlightChangesTimeResolver returns as its
            ' result, which is how this member hangs off the group rather than off ExcelType
            ' directly.
            Return ExcelXlHighlightChangesTimeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the type id can be read without an instance; TypeId returns this same string, so
    ''' the two never disagree.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhighlightchangestime.xlallchanges"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' VB is case-insensitive, so XlAllChangesResolver names this same class.
            Return XlAllChangesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Shared by all three members, while the group resolver uses its own key.
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' One action per resolver; its constructor repeats the resolver's subject and result type ids,
    ''' so a change to SubjectTypeIds or ResultTypeIds needs the same change here.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments are the action name, the attributes from InitializeMetadata, the subject
            ' type id, then the result type id, in the same order the group action uses.
            MyBase.New("noparam", attributes, ExcelXlHighlightChangesTimeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the accessor's argument count decides this; resolver, scope and context are not
        ''' read.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the zero-argument form is accepted. Passing arguments leaves the name
            ' unresolved by this resolver.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' A new Result is built on each call, and scope and context are ignored, so the value is
        ''' the same constant wherever the name appears.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' The members of this group take 1, 2 and 3: SinceMyLastSave, AllChanges and
            ' NotYetReviewed. No member here returns 0.
            rv = IntegerType.Result(2)

            ' Setting resolved is what marks the lookup as done. The returned value is the
            ' same Result held by the accessor.
            accessor.result = rv
            ' Execute writes to the accessor as well as returning, so a caller can read the
            ' outcome from either place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Group resolver for the XlHighlightChangesTime constants. Its subject is ExcelType, and its
''' result type feeds the three member resolvers in this file.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlHighlightChangesTimeResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' None instead of HasNoParam, because this action returns the group, not an integer.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub

    ''' <summary>
    ''' Group name looked up on an ExcelType subject; its value is the type that the three member
    ''' resolvers take as their subject.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlHighlightChangesTime"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This id is the SubjectTypeIds of every member resolver in this file, which links the
            ' group to its members.
            Return ExcelXlHighlightChangesTimeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhighlightchangestime"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlHighlightChangesTimeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' A group-specific image key, where members all use "constant".
            Return "xlhighlightchangestime"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is ExcelType and the result is the group type, whereas member actions
            ' take the group type as subject and return IntegerType.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlHighlightChangesTimeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Same zero-argument rule as the members, so passing arguments to the group name is
            ' not handled by this resolver.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Ignores scope and context; the group value carries only a type id, so each call gives an
        ''' equal but new Result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' The Result holds only the group TypeId and no integer. Using it as a number
            ' gives nothing meaningful.
            rv = New Result()
            ' Only the type id is set, and it is what lets the member resolvers accept this value
            ' as their subject.
            rv.TypeId = ExcelXlHighlightChangesTimeType.Id

            accessor.result = rv
            ' Marked resolved even though no number is held, in the same way as the member
            ' actions.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver for xlNotYetReviewed, with the same subject, result type and action shape as
''' xlAllChangesResolver; it returns 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNotYetReviewedResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNotYetReviewed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHighlightChangesTimeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the group Id with a lower-case member suffix, as the other two member ids
            ' do.
            Return "excel.xlhighlightchangestime.xlnotyetreviewed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Refers to this same class because VB names are case-insensitive.
            Return XlNotYetReviewedResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result ids as the resolver above, so keep them in step when either
            ' changes.
            MyBase.New("noparam", attributes, ExcelXlHighlightChangesTimeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' Highest value in this group. Keep it distinct from 1 and 2.
            rv = IntegerType.Result(3)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Member resolver for xlSinceMyLastSave, built the same way as the other two members; it returns
''' 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlSinceMyLastSaveResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlSinceMyLastSave"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlHighlightChangesTimeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlhighlightchangestime.xlsincemylastsave"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Points at this class in the same case-insensitive way as the other members.
            Return XlSinceMyLastSaveResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Like the other members, it maps the group type to IntegerType.
            MyBase.New("noparam", attributes, ExcelXlHighlightChangesTimeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any arguments cause CanHandle to return False, just as for the other members.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The integer differs from the other two members, so each of the group's three names gives
        ''' a distinct value.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' Lowest value in this group.
            rv = IntegerType.Result(1)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
