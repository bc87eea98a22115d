Imports System.ComponentModel.Composition
Imports cyrevan.script.common
''' <summary>
''' MEF discovers this class through the IElementResolver contract. Without the Export attribute
''' the engine never sees the XlRangeValueDataType name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlRangeValueDataTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The enumeration itself is registered with None, while each of its members is registered
    ''' as IsVirtual. Keep that split when adding enumerations or members.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Registers the nested action with None. The action's constructor already fixes the
        ' subject ExcelType.Id and the result ExcelXlRangeValueDataTypeType.Id, so this call only
        ' chooses the attributes.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub


    ''' <summary>
    ''' Scripts name the enumeration by this exact string. Members are linked to it through the
    ''' type id in ResultTypeIds, not through this name.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            ' Keeps the mixed-case spelling, while Id below carries the lower-cased form. Neither
            ' is computed from the other, so renaming the enumeration means editing both strings.
            Return "XlRangeValueDataType"
        End Get
    End Property

    ''' <summary>
    ''' This id must equal the SubjectTypeIds of the three xlRangeValue member resolvers. That
    ''' shared id is the only link between the enumeration and its members.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The same id appears in the nested constructor and again in Execute. All three must
            ' change together, or the Result that Execute stores will not carry the type this
            ' property announces.
            Return ExcelXlRangeValueDataTypeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The enumeration resolves only on a value of ExcelType.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The other two enumeration resolvers in this document also return ExcelType.Id here,
            ' so all three enumerations resolve on the same kind of subject value.
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Enumeration ids are "excel." followed by the lower-cased enumeration name. Member ids
    ''' add a dot and the lower-cased member name, e.g.
    ''' "excel.xlrangevaluedatatype.xlrangevaluedefault".
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Shared, so it can be read without an instance. TypeId below reads it that way.
            Return "excel.xlrangevaluedatatype"
        End Get
    End Property
    ''' <summary>
    ''' Returns the shared Id so the instance and shared ids cannot drift apart.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Each enumeration has its own image key, while every member shares "constant".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Equals the last segment of Id, "xlrangevaluedatatype", which is the lower-cased
            ' Name.
            Return "xlrangevaluedatatype"
        End Get
    End Property



    ''' <summary>
    ''' Every resolver nests its own action_noparam. The enclosing class keeps these same-named
    ''' types apart.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' The attributes come from InitializeMetadata. The action name "noparam" and both type ids
        ''' are fixed here, so this action class serves only the ExcelType-to-enumeration pairing.
        ''' </summary>
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject and result ids here repeat the resolver's SubjectTypeIds and
            ' ResultTypeIds, and must be changed together with them.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlRangeValueDataTypeType.Id)
        End Sub
        ''' <summary>
        ''' Only a use with no arguments is handled by this action. A use with parameters is
        ''' not.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Same result as returning accessor.Has0Params directly.
            Return If(accessor.Has0Params, True, False)
        End Function
        ''' <summary>
        ''' Produces a Result with no value and only a TypeId. That type is what the member
        ''' resolvers take as their subject.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' A fresh Result is built on every call, so no two resolved elements share one object.
            Dim res As New Result
            ' Nothing but TypeId is assigned. The member actions' Execute methods in this document
            ' never read the subject value, so setting the type is all they depend on.
            res.TypeId = ExcelXlRangeValueDataTypeType.Id
            accessor.result = res
            ' The result is both stored on the accessor and returned, and both refer to the
            ' same object. The resolved flag marks the element as done.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Turns the member name into an integer constant. Once resolved, nothing ties the number back
''' to XlRangeValueDataType.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRangeValueDefaultResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Inside this class the unqualified action_noparam binds to this class's own nested type, not
    ''' to the enumeration's. That makes the subject here the enumeration type rather than
    ''' ExcelType.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Members use IsVirtual, unlike the enumeration's None.
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    ''' <summary>
    ''' Starts with a lower-case letter, unlike the enumeration's Name. Id repeats it fully
    ''' lower-cased after the enumeration prefix.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlRangeValueDefault"
        End Get
    End Property

    ''' <summary>
    ''' Must name the same type as the IntegerType.Result built in Execute and the result id passed
    ''' to the base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Reachable only on a value typed by XlRangeValueDataTypeResolver.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeValueDataTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlrangevaluedatatype.xlrangevaluedefault"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the enumeration's action. It differs only in the ids given to the base
    ''' constructor and in Execute storing an integer instead of an empty typed Result.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the enumeration type and result is an integer, mirroring
            ' ResultTypeIds and SubjectTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlRangeValueDataTypeType.Id, IntegerType.Id)
        End Sub
        ''' <summary>
        ''' With one or more arguments Has0Params is false and this returns False, so this action
        ''' never handles a parameterised use of the member.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function
        ''' <summary>
        ''' Neither the scope, the context nor the subject value is read. The result depends only on
        ''' which member resolver owns this action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Must equal the Excel object model's constant for this member. This enumeration
            ' uses 10, 11 and 12, so values cannot be taken from position or declaration
            ' order.
            Dim res = IntegerType.Result(10)
            ' Stored on the accessor first, then flagged resolved, the same order used by every
            ' action in this document.
            accessor.result = res
            accessor.resolved = True
            ' Returns the same IntegerType result that was just stored, not a copy built
            ' separately.
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Second member of XlRangeValueDataType. Apart from Name, Id and the constant in Execute, it
''' matches xlRangeValueDefaultResolver line for line.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRangeValueMSPersistXMLResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' IsVirtual, as for every member resolver here. Only the three enumeration resolvers pass
    ''' None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts must use this exact spelling. The lower-cased copy inside Id is not derived
            ' from it.
            Return "xlRangeValueMSPersistXML"
        End Get
    End Property

    ''' <summary>
    ''' The member yields a plain integer, matching IntegerType.Result in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Same subject as xlRangeValueDefault and xlRangeValueXMLSpreadsheet, so all three become
    ''' reachable once XlRangeValueDataType has typed the value.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRangeValueDataTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built as the enumeration Id "excel.xlrangevaluedatatype", a dot, and
            ' "xlrangevaluemspersistxml", the lower-cased Name.
            Return "excel.xlrangevaluedatatype.xlrangevaluemspersistxml"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' These two ids mirror SubjectTypeIds and ResultTypeIds above. Changing one side
            ' without the other leaves the action and its resolver announcing different types.
            MyBase.New("noparam", attributes, ExcelXlRangeValueDataTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' A use with any argument fails this check, so the constant cannot be called like a
            ' function.
            Return If(accessor.Has0Params, True, False)
        End Function
        ''' <summary>
        ''' Ignores every argument. The returned value is fixed per class.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 12, not 11: the classes are not in numeric order, and xlRangeValueXMLSpreadsheet
            ' is the one that returns 11.
            Dim res = IntegerType.Result(12)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Third member of XlRangeValueDataType. Its constant comes between the other two even though it is
''' declared last of the three.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRangeValueXMLSpreadsheetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Mixed-case member name. Id holds the lower-cased "xlrangevaluexmlspreadsheet" after
            ' the enumeration prefix.
            Return "xlRangeValueXMLSpreadsheet"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Ties this member to the enumeration type set by XlRangeValueDataTypeResolver's
            ' Execute.
            Return ExcelXlRangeValueDataTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Enumeration Id, a dot, and the lower-cased Name. If Name changes, this string has to
            ' be edited by hand.
            Return "excel.xlrangevaluedatatype.xlrangevaluexmlspreadsheet"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the enumeration type, result is IntegerType, the same pair as the other
            ' two members of this enumeration.
            MyBase.New("noparam", attributes, ExcelXlRangeValueDataTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only a bare use with no arguments is accepted.
            Return If(accessor.Has0Params, True, False)
        End Function
        ''' <summary>
        ''' Sets the result and the resolved flag on the accessor before returning it, like the
        ''' other actions.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 11 sits between xlRangeValueDefault (10) and xlRangeValueMSPersistXML (12).
            Dim res = IntegerType.Result(11)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' First member of XlReferenceStyle, declared before that enumeration's resolver. Each resolver
''' carries its own Export attribute, so the shown code does not depend on the order of the classes.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlA1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' The spelling scripts use for this member. Id holds the lower-cased "xla1".
            Return "xlA1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Integer result, matching the constant built in Execute.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reachable only on a value typed by XlReferenceStyleResolver.
            Return ExcelXlReferenceStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The enumeration segment "xlreferencestyle" here must match
            ' XlReferenceStyleResolver's Id, and the last segment is the lower-cased Name.
            Return "excel.xlreferencestyle.xla1"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelXlReferenceStyleType.Id ties this action to the value produced by
            ' XlReferenceStyleResolver's action.
            MyBase.New("noparam", attributes, ExcelXlReferenceStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Same argument check as every action here: true only when no parameters are given.
            Return If(accessor.Has0Params, True, False)
        End Function
        ''' <summary>
        ''' The result carries only IntegerType's type, so a later step sees a plain integer 1 with
        ''' no trace of XlReferenceStyle.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 1 is also returned by xlAbsolute and xlRDIComments. Values are unique only
            ' within one enumeration, and the number alone does not identify the member.
            Dim res = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Second member of XlReferenceStyle. It shares its subject with xlA1Resolver, and only Name, Id
''' and the constant differ.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlR1C1Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' The member name as written. Id holds the lower-cased "xlr1c1".
            Return "xlR1C1"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as xlA1, so both members become available on a value typed by
            ' XlReferenceStyle.
            Return ExcelXlReferenceStyleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "excel.xlreferencestyle" plus "." plus the lower-cased Name "xlr1c1".
            Return "excel.xlreferencestyle.xlr1c1"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Mirrors this resolver's SubjectTypeIds and ResultTypeIds, and must be changed with
            ' them.
            MyBase.New("noparam", attributes, ExcelXlReferenceStyleType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function
        ''' <summary>
        ''' A value typed ExcelType resolves XlReferenceStyle to an empty Result typed
        ''' ExcelXlReferenceStyleType.Id, and this action then turns that into
        ''' IntegerType.Result(-4150).
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' Excel's constant for this member is negative and far from xlA1's 1. Keep it as
            ' is rather than numbering the members in sequence.
            Dim res = IntegerType.Result(-4150)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Second enumeration, following the XlRangeValueDataType pattern. It resolves on ExcelType and
''' types its result so that xlA1 and xlR1C1 apply.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlReferenceStyleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the enumeration's action with None, the same attribute
    ''' XlRangeValueDataTypeResolver uses.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The action's constructor fixes the subject ExcelType.Id and the result
        ' ExcelXlReferenceStyleType.Id, so only the attributes are chosen here.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts name this enumeration by this exact string. Id holds its lower-cased form.
            Return "XlReferenceStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Must equal the SubjectTypeIds of xlA1Resolver and xlR1C1Resolver.
            Return ExcelXlReferenceStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as the other enumeration resolvers, so this enumeration is reached from
            ' an ExcelType value.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix that the ids of xlA1 and xlR1C1 extend with a dot and their lower-cased
            ' names.
            Return "excel.xlreferencestyle"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Own image key, the lower-cased Name, while its members use "constant".
            Return "xlreferencestyle"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelType.Id and result ExcelXlReferenceStyleType.Id must match this
            ' resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlReferenceStyleType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Accepts only a use with no arguments.
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' A typed result with no value, as for XlRangeValueDataType; only the type id
            ' matters to the members.
            Dim res As New Result
            ' The same id as ResultTypeIds. If they differ, the members whose subject is this type
            ' would not match the value stored here.
            res.TypeId = ExcelXlReferenceStyleType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' First member of XlReferenceType, declared before that enumeration's resolver. Its constant 1 is
''' also used by members of other enumerations here.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAbsoluteResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name as scripts write it. Id holds "xlabsolute".
            Return "xlAbsolute"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Integer result, the same type that IntegerType.Result builds in Execute.
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reachable only on a value typed by XlReferenceTypeResolver.
            Return ExcelXlReferenceTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The enumeration segment "xlreferencetype" must match XlReferenceTypeResolver's Id.
            Return "excel.xlreferencetype.xlabsolute"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result mirror SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlReferenceTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' True only for a use with no parameters.
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' The four reference types run 1 to 4: xlAbsolute 1, xlAbsRowRelColumn 2,
            ' xlRelRowAbsColumn 3, xlRelative 4.
            Dim res = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Second member of XlReferenceType by value. It matches xlAbsoluteResolver except for Name, Id and
''' the constant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlAbsRowRelColumnResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts use this spelling. Id repeats it lower-cased as "xlabsrowrelcolumn".
            Return "xlAbsRowRelColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as the other three reference-type members.
            Return ExcelXlReferenceTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The enumeration Id "excel.xlreferencetype", a dot, and the lower-cased Name.
            Return "excel.xlreferencetype.xlabsrowrelcolumn"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the reference-type enumeration, result an integer, as for its three
            ' siblings.
            MyBase.New("noparam", attributes, ExcelXlReferenceTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Rejects any use with arguments.
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 2: absolute row with relative column.
            Dim res = IntegerType.Result(2)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Third enumeration. Its result type id is the subject of xlAbsolute, xlAbsRowRelColumn,
''' xlRelRowAbsColumn and xlRelative.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlReferenceTypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the action with None, like the other two enumeration resolvers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The action's constructor fixes the subject ExcelType.Id and the result
        ' ExcelXlReferenceTypeType.Id, so only the attributes are chosen here.
        _actions.Add(New action_noparam(ResolverActionAttributes.None))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Exact enumeration name scripts use. Id below is its lower-cased form with the
            ' "excel." prefix.
            Return "XlReferenceType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Must equal the SubjectTypeIds of the four reference-type member resolvers.
            Return ExcelXlReferenceTypeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Resolves on an ExcelType value, the same subject as the other enumerations.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Prefix of the four member ids, for example "excel.xlreferencetype.xlrelative".
            Return "excel.xlreferencetype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The enumeration's own image key, equal to the lower-cased Name.
            Return "xlreferencetype"
        End Get
    End Property


    Public Class action_noparam
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Must match SubjectTypeIds and ResultTypeIds of this resolver.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlReferenceTypeType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' A new empty Result per call. Only its type matters to the members that follow.
            Dim res As New Result
            ' A typed result with no value; members of XlReferenceType take this type as their
            ' subject.
            res.TypeId = ExcelXlReferenceTypeType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Member of XlReferenceType carrying the highest of its four constants.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRelativeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name as written in scripts. Id holds "xlrelative".
            Return "xlRelative"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached only after XlReferenceType has typed the subject.
            Return ExcelXlReferenceTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The enumeration Id, a dot, and the lower-cased Name.
            Return "excel.xlreferencetype.xlrelative"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Mirrors this resolver's subject and result ids.
            MyBase.New("noparam", attributes, ExcelXlReferenceTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' A use with parameters gets False here.
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 4, the last of the 1 to 4 run, even though it is declared before
            ' xlRelRowAbsColumn (3).
            Dim res = IntegerType.Result(4)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Last-declared member of XlReferenceType. It shares every piece of code with its siblings except
''' Name, Id and the constant.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRelRowAbsColumnResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Scripts must use this spelling. The lower-cased copy inside Id is separate.
            Return "xlRelRowAbsColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same subject as xlAbsolute, xlAbsRowRelColumn and xlRelative.
            Return ExcelXlReferenceTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "excel.xlreferencetype" plus ".xlrelrowabscolumn", the lower-cased Name.
            Return "excel.xlreferencetype.xlrelrowabscolumn"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject is the reference-type enumeration, result IntegerType, the same pair as its
            ' siblings.
            MyBase.New("noparam", attributes, ExcelXlReferenceTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Only a bare use with no arguments is handled.
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 3: relative row with absolute column, the mirror of xlAbsRowRelColumn (2).
            Dim res = IntegerType.Result(3)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


''' <summary>
''' Members of the remove-document-information enumeration. All of them take
''' ExcelXlRemoveDocInfoTypeType.Id as their subject.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlRDIAllResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' IsVirtual, as for every member resolver in this document.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name as scripts spell it. Id repeats it lower-cased as "xlrdiall".
            Return "xlRDIAll"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Subject shared by the four xlRDI members, so they become reachable on a value of
            ' that type.
            Return ExcelXlRemoveDocInfoTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Built from the prefix "excel.xlremovedocinfotype", a dot, and the lower-cased Name.
            Return "excel.xlremovedocinfotype.xlrdiall"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelXlRemoveDocInfoTypeType.Id and result IntegerType.Id must match the
            ' properties above.
            MyBase.New("noparam", attributes, ExcelXlRemoveDocInfoTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function
        ''' <summary>
        ''' The constant is fixed. No argument or subject value changes it.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 99 is a plain code, not a sum of the other members: 1 + 16 + 18 is 35.
            Dim res = IntegerType.Result(99)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))>
Public Class xlRDICommentsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name as scripts write it. Id holds "xlrdicomments".
            Return "xlRDIComments"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRemoveDocInfoTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Same "excel.xlremovedocinfotype" prefix as the other xlRDI member ids.
            Return "excel.xlremovedocinfotype.xlrdicomments"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result pair as the other xlRDI members.
            MyBase.New("noparam", attributes, ExcelXlRemoveDocInfoTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 1, the same value as xlA1 and xlAbsolute. Only the subject type tells these
            ' members apart.
            Dim res = IntegerType.Result(1)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))>
Public Class xlRDIContentTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            ' The exact member name. Id carries "xlrdicontenttype".
            Return "xlRDIContentType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRemoveDocInfoTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The prefix, a dot, and the lower-cased Name.
            Return "excel.xlremovedocinfotype.xlrdicontenttype"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Mirrors SubjectTypeIds and ResultTypeIds of this resolver.
            MyBase.New("noparam", attributes, ExcelXlRemoveDocInfoTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' True only when the use carries no parameters.
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 16 and 18 (xlRDIDefinedNameComments) share a bit, so these values are plain
            ' codes, not flags to be or-ed together.
            Dim res = IntegerType.Result(16)
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class


<Export(GetType(IElementResolver))>
Public Class xlRDIDefinedNameCommentsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.IsVirtual))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Member name as written. Id holds "xlrdidefinednamecomments".
            Return "xlRDIDefinedNameComments"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlRemoveDocInfoTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' "excel.xlremovedocinfotype" followed by "." and the lower-cased Name.
            Return "excel.xlremovedocinfotype.xlrdidefinednamecomments"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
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
        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and integer result as its three xlRDI siblings.
            MyBase.New("noparam", attributes, ExcelXlRemoveDocInfoTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            ' Rejects a use with arguments, as every action in this document does.
            Return If(accessor.Has0Params, True, False)
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' 18, two above xlRDIContentType. Adding or or-ing these codes yields no
            ' meaningful member.
            Dim res = IntegerType.Result(18)
            ' Stores the integer result, then marks the element resolved.
            accessor.result = res
            accessor.resolved = True
            ' Returns the result just stored on the accessor.
            Return accessor.result
        End Function
    End Class
End Class
