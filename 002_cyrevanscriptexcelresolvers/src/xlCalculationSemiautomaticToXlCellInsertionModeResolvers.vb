' Defines sixteen script resolvers, each exported through MEF as an IElementResolver, in two
' kinds. Four are group resolvers (XlCalculationInterruptKey, XlCalculationState, XlCategoryType,
' XlCellInsertionMode). Each takes an ExcelType subject and returns an empty Result whose TypeId
' is a group type id. The other twelve are member resolvers whose subject is one of those group
' type ids, and each returns one fixed IntegerType value. A group's result TypeId is the same id
' its members declare as their subject, which links the two kinds. Every resolver registers one
' nested action_noparam, which accepts only zero-argument accessors and writes its result onto the
' accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute lets a composition container discover this class as an IElementResolver
''' without hand registration. Every resolver in this file is exported the same way, so adding one
''' means copying this attribute as well.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlCalculationSemiautomaticResolver
    Inherits AbstractExcelResolver
    ''' <summary>
    ''' Registers the resolver's only action in the inherited _actions list. NonStaticMember is
    ''' passed here and by every other member resolver, while the four group resolvers pass None.
    ''' The flag goes unchanged to the action's base constructor.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            ' Name keeps its mixed case, while Id below is a separate, fully lower-case dotted
            ' key. Renaming one does not update the other.
            Return "xlCalculationSemiautomatic"
        End Get
    End Property
    ''' <summary>
    ''' This must agree with the result type id passed to the action's base constructor and with the
    ''' IntegerType result that Execute builds. Otherwise the declared and actual types of the
    ''' result differ.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is ExcelXlCalculationType.Id. This is the same id the nested action passes as
    ''' its subject, so the two must change together.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCalculationType.Id
        End Get
    End Property
    ''' <summary>
    ''' Id is Shared so that other code can name this resolver's id without an instance. TypeId
    ''' below returns the same string for an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcalculation.xlcalculationsemiautomatic"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' All twelve member resolvers in this file share the "constant" image key. The four group
    ''' resolvers each return their own lower-case key instead.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property
    ''' <summary>
    ''' This nested action does the actual work. Every resolver here nests its own class with this
    ''' same name, and the copies differ only in their type ids and in the value or type they
    ''' produce.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base arguments are the action name, the attributes from InitializeMetadata, the
            ' subject type id and then the result type id. The last two mirror SubjectTypeIds and
            ' ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, ExcelXlCalculationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only an accessor with no parameters passes this check. A call that supplies any
            ' argument, such as xlCalculationSemiautomatic(1), is not handled by this action.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The integer is the fixed literal 2 on every call. Nothing is read from the subject,
            ' scope or context, so any subject of the declared type gives the same value.
            Dim result = IntegerType.Result(2)
            ' The result is stored on the accessor as well as returned, and resolved is set to
            ' True. Code that inspects the accessor afterwards therefore sees the same object that
            ' Execute returns.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the interrupt-key group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlAnyKeyResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAnyKey"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is ExcelXlCalculationInterruptKeyType.Id, the TypeId that
            ' XlCalculationInterruptKeyResolver's Execute puts on its result.
            Return ExcelXlCalculationInterruptKeyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The member id extends the group id "excel.xlcalculationinterruptkey" with a dot and
            ' the lower-cased Name.
            Return "excel.xlcalculationinterruptkey.xlanykey"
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
            MyBase.New("noparam", attributes, ExcelXlCalculationInterruptKeyType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the parameter count is tested. The resolver, scope and context arguments are
            ' never consulted.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 2, the same integer that xlCalculationSemiautomatic, xlPending,
            ' xlCategoryScale and xlInsertEntireRows return. The result is typed plain
            ' IntegerType, so once produced the value no longer records which group it came from.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This group resolver turns an ExcelType subject into a value typed as the interrupt-key group.
''' That type is exactly the subject type that xlAnyKey, xlEscKey and xlNoKey declare.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlCalculationInterruptKeyResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' None is passed here rather than NonStaticMember, the same choice the other three group
        ' resolvers make.
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlCalculationInterruptKey"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is the group type id itself, not IntegerType, because this resolver
            ' yields a typed handle rather than a number.
            Return ExcelXlCalculationInterruptKeyType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is ExcelType.Id, so this resolver sits one level above its members,
            ' whose subject is the type this one returns.
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcalculationinterruptkey"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The group uses its own lower-case image key rather than the shared "constant" key of
            ' the member resolvers.
            Return "xlcalculationinterruptkey"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Compared with the member actions, the ids play the opposite roles: ExcelType.Id is
            ' the subject and the group type id is the result.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCalculationInterruptKeyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' As with the members, an argument list of any length other than zero makes this
            ' action decline.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A new Result is made on every call, with TypeId as its only assigned field. No value
            ' is attached; the type id matches the subject id declared by the interrupt-key
            ' members.
            Dim result As New Result()
            result.TypeId = ExcelXlCalculationInterruptKeyType.Id
            ' The result is stored and flagged on the accessor in the same order as in the member
            ' actions, and the returned object is the one just stored.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the interrupt-key group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlEscKeyResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlEscKey"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCalculationInterruptKeyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The id uses the same dotted, lower-case pattern as its siblings, so it sorts under
            ' the group id "excel.xlcalculationinterruptkey".
            Return "excel.xlcalculationinterruptkey.xlesckey"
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
            MyBase.New("noparam", attributes, ExcelXlCalculationInterruptKeyType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a bare reference without arguments is handled.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 1. Within the interrupt-key group the three constants are xlNoKey 0,
            ' xlEscKey 1 and xlAnyKey 2, with no gaps or repeats.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the interrupt-key group resolves to the lowest integer in that group.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlNoKeyResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlNoKey"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' This shares its subject type with xlAnyKey and xlEscKey, so all three hang off the
            ' same group result.
            Return ExcelXlCalculationInterruptKeyType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcalculationinterruptkey.xlnokey"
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
            MyBase.New("noparam", attributes, ExcelXlCalculationInterruptKeyType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 0. A zero is still a full IntegerType result and resolved is still set,
            ' so it is not treated as an empty outcome here.
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the calculation-state group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlCalculatingResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCalculating"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is ExcelXlCalculationStateType.Id, the type produced by
            ' XlCalculationStateResolver.
            Return ExcelXlCalculationStateType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is "excel.xlcalculationstate" plus ".xlcalculating", following the
            ' group-then-member pattern used throughout.
            Return "excel.xlcalculationstate.xlcalculating"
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
            MyBase.New("noparam", attributes, ExcelXlCalculationStateType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A zero-argument check only, the same test as every action in this file.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 1. Within the calculation-state group the constants are xlDone 0,
            ' xlCalculating 1 and xlPending 2.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This group resolver yields a value typed as the calculation-state group from an ExcelType
''' subject. That value is what xlCalculating, xlDone and xlPending take as their subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlCalculationStateResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' None is passed because this is a group resolver, not a member one.
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlCalculationState"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is the calculation-state group id, so the resolved value can itself
            ' be used as a subject.
            Return ExcelXlCalculationStateType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcalculationstate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The image key is the lower-cased group name, unlike the "constant" key of its
            ' members.
            Return "xlcalculationstate"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelType.Id is passed as the subject and the group type id as the result, matching
            ' SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCalculationStateType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' An empty Result carrying only the calculation-state TypeId is built afresh on each
            ' call.
            Dim result As New Result()
            result.TypeId = ExcelXlCalculationStateType.Id
            ' The result is recorded on the accessor and marked resolved before being returned.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the calculation-state group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlDoneResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlDone"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlCalculationStateType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' Worked example of the id scheme: the group id "excel.xlcalculationstate" plus "."
            ' plus the lower-cased Name "xldone" gives this string.
            Return "excel.xlcalculationstate.xldone"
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
            MyBase.New("noparam", attributes, ExcelXlCalculationStateType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An accessor carrying any parameters is refused here.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 0, the first of the three calculation-state values.
            Dim result = IntegerType.Result(0)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the calculation-state group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlPendingResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPending"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Its subject is the same calculation-state type as xlDone and xlCalculating.
            Return ExcelXlCalculationStateType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcalculationstate.xlpending"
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
            MyBase.New("noparam", attributes, ExcelXlCalculationStateType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a parameterless use is accepted.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 2, the highest calculation-state value. The same integer is returned by
            ' members of other groups, so the value alone does not identify this constant.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the category-type group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlAutomaticScaleResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAutomaticScale"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is ExcelXlCategoryTypeType.Id, the type returned by
            ' XlCategoryTypeResolver.
            Return ExcelXlCategoryTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The member id sits under "excel.xlcategorytype", following the same dotted pattern
            ' as the other members.
            Return "excel.xlcategorytype.xlautomaticscale"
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
            MyBase.New("noparam", attributes, ExcelXlCategoryTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same zero-argument rule applies as for the other members.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The negative literal -4105 goes straight to IntegerType.Result with no range check.
            ' The category-type values (-4105, 2, 3) are therefore not a contiguous run starting
            ' at zero, and code must not assume they are.
            Dim result = IntegerType.Result(-4105)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the category-type group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlCategoryScaleResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlCategoryScale"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' It shares its subject type with xlAutomaticScale and xlTimeScale.
            Return ExcelXlCategoryTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcategorytype.xlcategoryscale"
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
            MyBase.New("noparam", attributes, ExcelXlCategoryTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any argument count other than zero is declined.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 2, the middle category-type value between -4105 and 3.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This group resolver yields a value typed as the category-type group from an ExcelType subject.
''' Its three members, xlAutomaticScale, xlCategoryScale and xlTimeScale, declare that type as their
''' subject.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlCategoryTypeResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' None is passed, as by every group resolver in this file.
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlCategoryType"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is the category-type group id rather than IntegerType.
            Return ExcelXlCategoryTypeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcategorytype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The image key is specific to this group instead of "constant".
            Return "xlcategorytype"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result order match the other group actions: ExcelType in, group type
            ' out.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCategoryTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result holds only its TypeId. There is no numeric value here, unlike the member
            ' actions.
            Dim result As New Result()
            result.TypeId = ExcelXlCategoryTypeType.Id
            ' The result is stored, marked resolved and then returned, the same handoff as in
            ' every other Execute.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the category-type group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlTimeScaleResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlTimeScale"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is the category-type group, the same as for the other two category
            ' members.
            Return ExcelXlCategoryTypeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcategorytype.xltimescale"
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
            MyBase.New("noparam", attributes, ExcelXlCategoryTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a reference without arguments is handled.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 3, the largest of the category-type values.
            Dim result = IntegerType.Result(3)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This group resolver yields a value typed as the cell-insertion-mode group from an ExcelType
''' subject. That value is the subject for xlInsertDeleteCells and xlInsertEntireRows.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlCellInsertionModeResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        ' None is passed, keeping group resolvers distinct from the NonStaticMember members.
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlCellInsertionMode"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type is the insertion-mode group id, which is the subject id its two
            ' members declare.
            Return ExcelXlCellInsertionModeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcellinsertionmode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The image key is the lower-cased group name.
            Return "xlcellinsertionmode"
        End Get
    End Property
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ExcelType.Id is the subject and the insertion-mode type id is the result.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCellInsertionModeType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The Result is built fresh with only TypeId set, so it carries a type and no value.
            Dim result As New Result()
            result.TypeId = ExcelXlCellInsertionModeType.Id
            ' The Result is recorded on the accessor and flagged resolved before it is returned.
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the cell-insertion-mode group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlInsertDeleteCellsResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlInsertDeleteCells"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' The subject is ExcelXlCellInsertionModeType.Id, the type XlCellInsertionModeResolver
            ' returns.
            Return ExcelXlCellInsertionModeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            ' The id is "excel.xlcellinsertionmode" plus ".xlinsertdeletecells".
            Return "excel.xlcellinsertionmode.xlinsertdeletecells"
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
            MyBase.New("noparam", attributes, ExcelXlCellInsertionModeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The zero-parameter test is the only condition this action checks.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 1. The insertion-mode group has just two members here, 1 and 2, and
            ' neither is 0.
            Dim result = IntegerType.Result(1)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' This member of the cell-insertion-mode group resolves to an integer constant.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlInsertEntireRowsResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action_imp_noparam = New action_noparam(ResolverActionAttributes.NonStaticMember)
        _actions.Add(action_imp_noparam)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlInsertEntireRows"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' It shares its subject type with xlInsertDeleteCells.
            Return ExcelXlCellInsertionModeType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcellinsertionmode.xlinsertentirerows"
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
            MyBase.New("noparam", attributes, ExcelXlCellInsertionModeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Arguments are not accepted; only a bare reference resolves through this action.
            If Not accessor.Has0Params Then
                Return False
            End If
            Return True
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' This returns 2, the second insertion-mode value. The same integer is also produced
            ' by members of three other groups in this file, so callers relying on the number
            ' cannot tell which constant it came from.
            Dim result = IntegerType.Result(2)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
