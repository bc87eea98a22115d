Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Member of the paste type group; yields 7. It is exported through MEF with
''' ExcelXlPasteTypeType as subject and an integer result.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteAllExceptBordersResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each resolver in this group adds exactly one action, so the no-parameter form is the only
    ''' way this constant can be reached.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registered as a ValueResolver leaf constant.
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    ''' <summary>
    ''' Name holds the mixed-case spelling. Id is typed out by hand rather than computed from Name,
    ''' so renaming this constant means editing both strings.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPasteAllExceptBorders"
        End Get
    End Property

    ''' <summary>
    ''' This must stay in step with the result type id passed to the action's base constructor; both
    ''' name IntegerType.Id.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' This matches the subject type id given to action_noparam's base constructor, which ties the
    ''' constant to the paste type group for every member here.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without creating an instance; TypeId forwards to it.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            ' Group id excel.xlpastetype plus the lowercased Name.
            Return "excel.xlpastetype.xlpasteallexceptborders"
        End Get
    End Property

    ''' <summary>
    ''' Forwarding to the shared Id keeps the instance and type-level identifiers identical, so they
    ''' cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' All five resolvers return the same key, which marks them as one kind of element.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Each resolver class nests its own action_noparam. Because VB qualifies a nested class by its
    ''' enclosing class, the unqualified New action_noparam in InitializeMetadata always binds to
    ''' the copy inside the same resolver.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base receives the action name "noparam", the caller's attributes unchanged, and
            ' then the subject and result type ids in that order, which is the same pair the
            ' resolver reports in SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Only the accessor is consulted here; resolver, scope and context are accepted to fit the
        ''' override signature but are not read.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the bare name resolves; any argument makes CanHandle return False.
            If accessor.Has0Params Then Return True

            ' Reached whenever the element carries one or more parameters.
            Return False
        End Function

        ''' <summary>
        ''' The result is produced without reading any input, so every call yields the same integer.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Paste type values are xlPasteAll -4104, xlPasteComments -4144, AllExceptBorders
            ' 7, ColumnWidths 8 and AllUsingSourceTheme 13. Negative and positive values mix,
            ' so neither sort order nor position gives the number.
            accessor.result = IntegerType.Result(7)
            ' The value and the resolved flag are both written to the shared accessor, so a caller
            ' can read the outcome from the accessor as well as from the return value.
            accessor.resolved = True
            ' Returns the object just stored, not a fresh one, so the return value and
            ' accessor.result are the same value.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member of the paste type group; yields -4104.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteAllResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A ValueResolver leaf, like the other members; without this line the resolver would have no
    ''' action to offer.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Lowercased and prefixed with "excel.xlpastetype.", this gives the Id below.
            Return "xlPasteAll"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' For example, Name "xlPasteAll" lowercased becomes "xlpasteall", and adding the group
            ' prefix yields this exact string.
            Return "excel.xlpastetype.xlpasteall"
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
            ' Same argument order as the other members: name, attributes, subject type, result
            ' type.
            MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Example: a bare xlPasteAll is accepted. xlPasteAll with any argument fails
            ' Has0Params, so this action declines it.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Negative, like xlPasteComments. Code that treats negative results as failures
            ' would reject this valid constant.
            accessor.result = IntegerType.Result(-4104)
            ' Marked resolved only after the result is stored, so the accessor never reports
            ' resolved while holding an empty result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member of the paste type group; yields 13.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteAllUsingSourceThemeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One no-parameter action, registered the same way as the other members of the group.
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Spelling must match the Id below once lowercased: "xlpasteallusingsourcetheme".
            Return "xlPasteAllUsingSourceTheme"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' The group prefix is the same string as in the other four Ids. Changing it in one
            ' class alone would split that resolver off from its siblings.
            Return "excel.xlpastetype.xlpasteallusingsourcetheme"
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
            ' The nested action repeats the subject and result ids instead of reading them from
            ' the enclosing resolver, so a change to one must be copied to the other.
            MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Zero parameters is the only accepted shape; there is no overload that takes an
            ' argument.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The largest value in this group, written literally.
            accessor.result = IntegerType.Result(13)
            ' The flag is set the same way in every member, so callers can treat all five
            ' uniformly.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member of the paste type group; yields 8.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteColumnWidthsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Registration is identical across the group; only the value in Execute differs between
        ' resolvers.
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPasteColumnWidths"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Example: "xlPasteColumnWidths" lowercased is "xlpastecolumnwidths"; prefixed with
            ' "excel.xlpastetype." this gives the string here.
            Return "excel.xlpastetype.xlpastecolumnwidths"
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
            ' The attributes argument comes from InitializeMetadata, which passes ValueResolver.
            MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test depends only on parameter count, not on parameter types.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Follows AllExceptBorders 7. Values between 8 and 13 are not produced by any
            ' resolver in this group.
            accessor.result = IntegerType.Result(8)
            ' Written after the result, matching the order used by the other members.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Member of the paste type group; yields -4144.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlPasteCommentsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Same single ValueResolver action as its siblings.
        _actions.Add(New action_noparam(ResolverActionAttributes.ValueResolver))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name and the Id below must stay paired by the lowercase-plus-prefix pattern.
            Return "xlPasteComments"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPasteTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Lowercased form of "xlPasteComments" under the shared group prefix.
            Return "excel.xlpastetype.xlpastecomments"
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
            ' Subject and result ids are the same pair this resolver reports through
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlPasteTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument makes this return False, as in the other members.
            If accessor.Has0Params Then Return True

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The lowest value in the group. It is distinct from xlPasteAll -4104, so the two
            ' negative constants cannot be confused.
            accessor.result = IntegerType.Result(-4144)
            ' Paired with the assignment above; both are needed for the accessor to carry a
            ' completed result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
