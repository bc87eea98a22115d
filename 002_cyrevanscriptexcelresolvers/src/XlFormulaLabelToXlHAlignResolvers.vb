' Defines resolvers for named Excel constants in four groups: formula labels, table-reference
' generation, gradient fill types and horizontal alignment. Each group also has one resolver that
' turns the Excel subject into that group's type. Every resolver is exported to MEF as an
' IElementResolver and, in InitializeMetadata, adds one zero-parameter action to the inherited
' _actions list. A group resolver takes ExcelType as its subject and returns a Result that carries
' only the group's type id. The constant resolvers take that same type id as their subject and
' return a fixed integer built by IntegerType.Result, with Ids nested the same way, for example
' excel.xlhalign and excel.xlhalign.xlhalignleft.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "Excel"

#Region "XlFormulaLabel"

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so the
''' composition container picks it up without any explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlNoLabelsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list; the single action added here is the only way this
    ''' resolver produces a value.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Every constant resolver in this file passes ReadOnly here, while the three group
        ' resolvers pass None.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Display name; its lowercase form is the last segment of Id below.
            Return "xlNoLabels"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' IntegerType matches the result type id given to the nested action's constructor and
            ' the kind of Result that Execute builds; change all three together.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only elements already typed as ExcelXlFormulaLabelType are a valid subject for this
            ' constant.
            Return ExcelXlFormulaLabelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Dotted id: group prefix "excel.xlformulalabel" followed by the constant's lowercase
            ' name.
            Return "excel.xlformulalabel.xlnolabels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' The instance TypeId forwards to the Shared Id, so code that holds no instance can
            ' still read the same key.
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every constant resolver here uses the image key "constant"; the group resolvers use
            ' their own lowercase group name.
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' Nested action that does the real work; each resolver class declares its own action_noparam,
    ''' so the identically named classes never clash.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Arguments are action name, attributes, subject type id and result type id; the two
            ' ids mirror SubjectTypeIds and ResultTypeIds of the enclosing resolver.
            MyBase.New("noparam", attributes, ExcelXlFormulaLabelType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a parameterless reference: an accessor with zero parameters returns True,
        ''' and any argument at all makes this action decline.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Ignores resolver, scope and context; the outcome depends on nothing but the hard-coded
        ''' integer.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' The fixed value -4142 is wrapped as an IntegerType Result; no input can change it.
            Dim ret As Result = IntegerType.Result(-4142)
            ' The result is stored on the accessor before resolved is raised, so anything that
            ' sees the flag set also finds the value in place.
            accessor.result = ret
            accessor.resolved = True
            ' Returns the same object it stored, so a caller can read the value from the return or
            ' from the accessor.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Same shape as the other constant resolvers, under the XlFormulaLabel group with its own fixed
''' value.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRowLabelsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One ReadOnly, parameterless action; with no other action in the list, any call with
        ' arguments finds nothing to handle it.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The lowercase form of this name ends the Id string below.
            Return "xlRowLabels"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares its subject type with xlNoLabelsResolver, so both constants resolve against
            ' elements of the same group type.
            Return ExcelXlFormulaLabelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Distinguished from the sibling constant only by its last segment; two resolvers with
            ' the same Id would be indistinguishable by key.
            Return "excel.xlformulalabel.xlrowlabels"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject and result ids here must stay equal to the resolver's SubjectTypeIds and
            ' ResultTypeIds, or the action's declared signature contradicts the resolver.
            MyBase.New("noparam", attributes, ExcelXlFormulaLabelType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Trace: a reference with no arguments returns True; one with a single argument returns
        ''' False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces the integer 1; xlGenerateTableRefStruct, xlGradientFillPath and
            ' xlHAlignGeneral also produce 1, so values are unique only within a group.
            Dim ret As Result = IntegerType.Result(1)
            accessor.result = ret
            ' Marks the accessor resolved right after storing the result, the same order used by
            ' every Execute in this file.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "XlGenerateTableRefs"

''' <summary>
''' First constant resolver of the XlGenerateTableRefs group; its subject is the type produced by
''' XlGenerateTableRefsResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlGenerateTableRefA1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action list again holds one entry.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlGenerateTableRefA1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' ExcelXlGenerateTableRefsType.Id is the typeId that XlGenerateTableRefsResolver puts
            ' on its Result, which is how this constant becomes reachable.
            Return ExcelXlGenerateTableRefsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Nests under "excel.xlgeneratetablerefs", the Id of the group resolver in this
            ' region.
            Return "excel.xlgeneratetablerefs.xlgeneratetablerefa1"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject here is the group type and the result is an integer, the reverse
            ' direction of the group resolver, whose action goes from ExcelType to this group
            ' type.
            MyBase.New("noparam", attributes, ExcelXlGenerateTableRefsType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter test as every action in this file.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces 0; xlGradientFillLinear also yields 0 in another group.
            Dim ret As Result = IntegerType.Result(0)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Group resolver: instead of a constant, it turns the Excel subject into the XlGenerateTableRefs
''' type so the two constant resolvers above can apply next.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlGenerateTableRefsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Passes None rather than ReadOnly, the pattern used by all three group resolvers in this
        ' file.
        Dim noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlGenerateTableRefs"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is a type id rather than IntegerType: this step moves from the Excel
            ' subject into the group, and yields no number.
            Return ExcelXlGenerateTableRefsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the top-level ExcelType, which is what makes this a first step below
            ' excel.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Two segments only; the constant Ids in this group extend it by one more segment.
            Return "excel.xlgeneratetablerefs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is the group's lowercase name instead of "constant", marking this as a
            ' group node.
            Return "xlgeneratetablerefs"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject ExcelType, result the group type, matching SubjectTypeIds and ResultTypeIds
            ' of this class.
            MyBase.New("noparam", attributes, ExcelType.Id,  ExcelXlGenerateTableRefsType.Id)
        End Sub

        ''' <summary>
        ''' Accepts a bare reference only; the group type takes no arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Builds an empty Result and sets only its typeId; no value is placed on it.
        ''' </summary>
        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim ret As New Result()
            ' This typeId equals the SubjectTypeIds of xlGenerateTableRefA1Resolver and
            ' xlGenerateTableRefStructResolver, which links this step to those constants.
            ret.typeId = ExcelXlGenerateTableRefsType.Id
            accessor.result = ret
            ' Sets resolved even though the Result holds no value; the type id alone is the
            ' outcome.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Second constant of the XlGenerateTableRefs group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlGenerateTableRefStructResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' ReadOnly action, as for every constant resolver.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlGenerateTableRefStruct"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as xlGenerateTableRefA1Resolver; the Name is what tells them apart.
            Return ExcelXlGenerateTableRefsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The last segment is the lowercase Name.
            Return "excel.xlgeneratetablerefs.xlgeneratetablerefstruct"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the group type and result is IntegerType, like the A1 sibling.
            MyBase.New("noparam", attributes, ExcelXlGenerateTableRefsType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns False for any parameter count other than zero.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces 1, which differs from the A1 sibling's 0, so the two constants of this
            ' group stay distinguishable by value.
            Dim ret As Result = IntegerType.Result(1)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "XlGradientFillType"

''' <summary>
''' First constant of the XlGradientFillType group; its subject is the type yielded by
''' XlGradientFillTypeResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlGradientFillLinearResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the single ReadOnly action.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlGradientFillLinear"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The type name repeats "Type" (ExcelXlGradientFillTypeType); it is the id of the
            ' XlGradientFillType group, and the group resolver below sets the same id.
            Return ExcelXlGradientFillTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Nested under "excel.xlgradientfilltype".
            Return "excel.xlgradientfilltype.xlgradientfilllinear"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The ids here mirror this resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlGradientFillTypeType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' A parameterless reference is accepted; anything with arguments is declined.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces 0, the same number xlGenerateTableRefA1 yields, so a bare integer does not
            ' show which group it came from.
            Dim ret As Result = IntegerType.Result(0)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Second constant of the XlGradientFillType group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlGradientFillPathResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One ReadOnly action, as in every constant resolver.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlGradientFillPath"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shares its subject type with xlGradientFillLinearResolver.
            Return ExcelXlGradientFillTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Same group prefix as the linear constant, with a different last segment.
            Return "excel.xlgradientfilltype.xlgradientfillpath"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the gradient fill group type and the result is an integer.
            MyBase.New("noparam", attributes, ExcelXlGradientFillTypeType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter test as the sibling.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces 1, distinct from the linear constant's 0 within this group.
            Dim ret As Result = IntegerType.Result(1)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Group resolver for XlGradientFillType: it turns the Excel subject into the group type that the
''' two gradient constants expect.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlGradientFillTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None rather than ReadOnly, as in the other group resolvers.
        Dim noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlGradientFillType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is the group type id, not a number.
            Return ExcelXlGradientFillTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Applies directly to the ExcelType subject.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The shared prefix of both gradient constant Ids.
            Return "excel.xlgradientfilltype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Uses the group's lowercase name as its image key, matching the last segment of Id.
            Return "xlgradientfilltype"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' ExcelType in, gradient fill group type out.
            MyBase.New("noparam", attributes, ExcelType.Id,  ExcelXlGradientFillTypeType.Id)
        End Sub

        ''' <summary>
        ''' No arguments are allowed on the group reference itself.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' A new Result whose only content is the type id set on the next line.
            Dim ret As New Result()
            ' Must equal the SubjectTypeIds of the two gradient constants; if they diverge, those
            ' constants no longer match this Result.
            ret.typeId = ExcelXlGradientFillTypeType.Id
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#Region "XlHAlign"

''' <summary>
''' First of seven constants in the XlHAlign group; all take the type produced by XlHAlignResolver
''' as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHAlignCenterAcrossSelectionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers the single ReadOnly action.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHAlignCenterAcrossSelection"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' ExcelXlHAlignType is the subject shared by every XlHAlign constant in this region.
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The longest Id here: group prefix "excel.xlhalign" plus the full lowercase Name.
            Return "excel.xlhalign.xlhaligncenteracrossselection"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Group type in, integer out, matching the resolver's type properties.
            MyBase.New("noparam", attributes, ExcelXlHAlignType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' True only for an accessor with no parameters.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces 7, the only positive value above 5 in this group; the others are 1, 5 or
            ' negative.
            Dim ret As Result = IntegerType.Result(7)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Constant resolver in the XlHAlign group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHAlignCenterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One ReadOnly, parameterless action.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHAlignCenter"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same XlHAlign subject as its six siblings.
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Shares the prefix "excel.xlhalign.xlhaligncenter" with the across-selection Id, but
            ' both strings are whole Ids and do not nest.
            Return "excel.xlhalign.xlhaligncenter"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Ids must stay equal to this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlHAlignType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any reference with arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces -4108; the negative values in this group differ from one another, for
            ' example -4108 here and -4117 for xlHAlignDistributed.
            Dim ret As Result = IntegerType.Result(-4108)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Constant resolver in the XlHAlign group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHAlignDistributedResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Single ReadOnly action.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHAlignDistributed"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the XlHAlign group type.
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase Name appended to the group prefix.
            Return "excel.xlhalign.xlhaligndistributed"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Group type in, integer out.
            MyBase.New("noparam", attributes, ExcelXlHAlignType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Zero parameters give True; any parameter gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces -4117, one of four negative values in this group, alongside -4108, -4130
            ' and -4131.
            Dim ret As Result = IntegerType.Result(-4117)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Constant resolver in the XlHAlign group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHAlignFillResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One ReadOnly action.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHAlignFill"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the XlHAlign group type.
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase Name after the group prefix.
            Return "excel.xlhalign.xlhalignfill"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Ids mirror the resolver's own type properties.
            MyBase.New("noparam", attributes, ExcelXlHAlignType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only a bare reference is handled.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces 5.
            Dim ret As Result = IntegerType.Result(5)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Constant resolver in the XlHAlign group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHAlignGeneralResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' A single ReadOnly action.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHAlignGeneral"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the XlHAlign group type, shared with the other alignment constants.
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase Name after the group prefix.
            Return "excel.xlhalign.xlhaligngeneral"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Group type in, integer out.
            MyBase.New("noparam", attributes, ExcelXlHAlignType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Parameterless references only.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces 1, the same number as xlRowLabels, xlGenerateTableRefStruct and
            ' xlGradientFillPath in other groups.
            Dim ret As Result = IntegerType.Result(1)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Constant resolver in the XlHAlign group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHAlignJustifyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One ReadOnly action.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHAlignJustify"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the XlHAlign group type.
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase Name after the group prefix.
            Return "excel.xlhalign.xlhalignjustify"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Ids stay in step with SubjectTypeIds and ResultTypeIds of this class.
            MyBase.New("noparam", attributes, ExcelXlHAlignType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Returns True for zero parameters, False otherwise.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces -4130, one less than the -4131 that xlHAlignLeft yields.
            Dim ret As Result = IntegerType.Result(-4130)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Constant resolver in the XlHAlign group.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlHAlignLeftResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registers its single ReadOnly action.
        Dim noparam As New action_noparam(ResolverActionAttributes.ReadOnly)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlHAlignLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject is the XlHAlign group type.
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercase Name after the group prefix.
            Return "excel.xlhalign.xlhalignleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' Group type in, integer out.
            MyBase.New("noparam", attributes, ExcelXlHAlignType.Id,  IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Same zero-parameter test as its siblings.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Produces -4131, distinct from every other value in the XlHAlign group.
            Dim ret As Result = IntegerType.Result(-4131)
            accessor.result = ret
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Group resolver for XlHAlign: it turns the Excel subject into the type that all seven alignment
''' constants above take as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlHAlignResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None, as in the other group resolvers, rather than ReadOnly.
        Dim noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlHAlign"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is the XlHAlign group type id, not an integer.
            Return ExcelXlHAlignType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is ExcelType itself.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The prefix shared by all seven alignment constant Ids.
            Return "excel.xlhalign"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key is the group's lowercase name, matching the last segment of Id.
            Return "xlhalign"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' ExcelType in, XlHAlign group type out.
            MyBase.New("noparam", attributes, ExcelType.Id,  ExcelXlHAlignType.Id)
        End Sub

        ''' <summary>
        ''' The group reference itself must carry no arguments.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' A new Result with no value; the following line gives it its type id.
            Dim ret As New Result()
            ' This id must match SubjectTypeIds of every XlHAlign constant resolver, otherwise
            ' none of them would apply to this Result.
            ret.typeId = ExcelXlHAlignType.Id
            accessor.result = ret
            ' The accessor is marked resolved once the typed Result is stored, the same order as
            ' in every Execute in this file.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

#End Region

#End Region
