Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' Export lets MEF discover the class as an IElementResolver. Without it the name is never offered
''' to scripts.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlPriorityResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' A group element uses the None attribute and yields a Result holding only a TypeId, which
    ''' lets scripts step from ExcelType into the group. Its constants use Constant instead and
    ''' yield integers.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The local variable has the same name as the nested action_noparam class. The As New
        ' clause still resolves to this resolver's own nested type, not to the class of that name
        ' inside any other resolver.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        ' _actions is inherited from AbstractExcelResolver, and this resolver adds exactly one
        ' action to it. If that action's CanHandle turns an element down, this resolver has no
        ' second action to try.
        _actions.Add(action_noparam)


    End Sub

    ''' <summary>
    ''' The script-visible name keeps its mixed case, while Id uses the lowercase form.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing this name and putting "excel." in front gives the Id below, so
            ' "XlPriority" becomes "excel.xlpriority". A rename of either string has to be
            ' repeated in the other.
            Return "XlPriority"
        End Get
    End Property

    ''' <summary>
    ''' Group elements report their own group type here, whereas constants report IntegerType.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result type is the group type, so the value produced here is a group marker
            ' rather than an integer.
            Return ExcelXlPriorityType.Id
        End Get
    End Property
    ''' <summary>
    ''' The subject is the top-level Excel type, which matches the third argument the nested action
    ''' passes to its base constructor. This places the group as a member of ExcelType.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can name this id without an instance. TypeId returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            ' Group ids are the prefix of their constants' ids, for example
            ' "excel.xlpropertydisplayedin" plus ".xldisplaypropertyintooltip". Renaming a group
            ' id must be mirrored in every constant id under it.
            Return "excel.xlpriority"
        End Get
    End Property
    ''' <summary>
    ''' TypeId only forwards to the shared Id, so the instance value and the shared value cannot
    ''' drift apart. A change to the string belongs in Id alone.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Group elements use their own image key, while every constant uses the shared "constant" key.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The key is the last segment of Id, "xlpriority", in the same lowercase form.
            ' XlPropertyDisplayedInResolver and XlPTSelectionModeResolver follow the same rule.
            Return "xlpriority"
        End Get
    End Property

    ''' <summary>
    ''' Every resolver in this document nests its own class called action_noparam. Each one is a
    ''' separate type scoped by its outer class, so the repeated name causes no clash, and an edit
    ''' to one affects no other.
    ''' </summary>
    Public Class action_noparam
        Inherits ElementResolverAction
        ''' <summary>
        ''' The attribute value comes from the caller, InitializeMetadata, which passes None for the
        ''' group elements and Constant for the constants. The constructor itself never fixes it.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' The last two arguments repeat this resolver's SubjectTypeIds and ResultTypeIds. If
            ' one pair changes without the other, the action and the resolver disagree about what
            ' the element applies to and what it yields.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPriorityType.Id)
        End Sub

        ''' <summary>
        ''' Accepts the element only when it is written with no parameters. Any argument list makes
        ''' this action decline it.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The If and its two Returns amount to returning accessor.Has0Params directly. Only
            ' the accessor is read, so the resolver, scope and context arguments never change the
            ' answer.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute does not repeat the parameter check. If it were called for an element that
        ''' CanHandle declines, it would still build and store the group result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only the type is set, not a value, so the result marks the group rather than
            ' carrying data.
            Dim returnResult As New Result
            ' This TypeId is the same id the resolver reports in ResultTypeIds,
            ' ExcelXlPriorityType.Id. The value produced therefore agrees with the type the
            ' resolver declares.
            returnResult.TypeId = ExcelXlPriorityType.Id

            ' The result is stored on the accessor and flagged resolved before it is returned, so
            ' callers may read it either from the return value or from the accessor.
            accessor.result = returnResult
            accessor.resolved = True

            ' The value returned is read back from accessor.result rather than taken from the
            ' local, so the caller receives what the accessor holds after the assignment.
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Constant of the XlPropertyDisplayedIn group. It resolves to the integer 3.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDisplayPropertyInPivotTableAndTooltipResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant, unlike the None used by the group elements, marks this action as yielding a
        ' fixed value.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        ' As in the group resolvers, a single action is registered. That action is the only way
        ' this name produces its integer.
        _actions.Add(action_noparam)


    End Sub

    ''' <summary>
    ''' Lowercased, this name becomes the last segment of Id, giving
    ''' "excel.xlpropertydisplayedin.xldisplaypropertyinpivottableandtooltip" once the group prefix
    ''' and a dot are put in front.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlDisplayPropertyInPivotTableAndTooltip"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Scripts receive a plain integer, while the subject below ties the element to its
            ' group.
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' ExcelXlPropertyDisplayedInType.Id is also the ResultTypeIds of
            ' XlPropertyDisplayedInResolver. The chain therefore runs from ExcelType to
            ' XlPropertyDisplayedIn, then to this constant, which yields an integer.
            Return ExcelXlPropertyDisplayedInType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpropertydisplayedin.xldisplaypropertyinpivottableandtooltip"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            ' As in the group resolvers, TypeId simply returns the shared Id, so the full dotted
            ' id is written only once per class.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Every constant in this document uses the "constant" key. The key therefore says
            ' nothing about which group a constant belongs to; only the group elements carry keys
            ' of their own.
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids repeat the outer class's SubjectTypeIds and
            ' ResultTypeIds: the display group type goes in and an integer comes out.
            MyBase.New("noparam", attributes, ExcelXlPropertyDisplayedInType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params is the only test, so this constant is accepted without arguments whatever
            ' the scope or context happens to be.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The fixed value 3 is wrapped as an IntegerType result. Changing it changes what
            ' every script comparing against this name sees.
            Dim returnResult As Result = IntegerType.Result(3)

            ' The flag is set only after the result is stored. An accessor already marked resolved
            ' therefore holds the integer result.
            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Constant of the XlPropertyDisplayedIn group. It resolves to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDisplayPropertyInPivotTableResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        ' Constant is passed here, as in every constant resolver in this document. The three group
        ' resolvers pass None instead.
        _actions.Add(action_noparam)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' This name is a prefix of xlDisplayPropertyInPivotTableAndTooltip, and its Id is
            ' likewise a prefix of that constant's Id. A match by prefix rather than by whole
            ' string would hit both.
            Return "xlDisplayPropertyInPivotTable"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The three display constants share this subject, and that shared subject is what
            ' gathers them under XlPropertyDisplayedIn.
            Return ExcelXlPropertyDisplayedInType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpropertydisplayedin.xldisplaypropertyinpivottable"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the same group and integer ids as
            ' xlDisplayPropertyInTooltip and xlDisplayPropertyInPivotTableAndTooltip. Only the
            ' Execute values tell the three apart.
            MyBase.New("noparam", attributes, ExcelXlPropertyDisplayedInType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test here is identical to the group resolvers' test. Constants and groups alike
            ' are accepted only when the accessor reports zero parameters.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The same value 1 is also returned by xlLabelOnly and xlODBCQuery in other groups.
            Dim returnResult As Result = IntegerType.Result(1)

            ' IntegerType.Result returns a Result that already carries the integer type. It is
            ' stored on the accessor just as the group marker is in the group resolvers.
            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' The value 2 is also returned by xlDataOnly and xlDAORecordset, and 1 and 3 repeat across groups
''' as well, so the integer alone never tells which group a constant came from. Only SubjectTypeIds
''' carries that.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDisplayPropertyInTooltipResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        ' One action with the Constant attribute is registered. Its nested class is the one
        ' declared further down in this same resolver.
        _actions.Add(action_noparam)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing "xlDisplayPropertyInTooltip" gives "xldisplaypropertyintooltip", the
            ' last segment of the Id below.
            Return "xlDisplayPropertyInTooltip"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject matches that of the other two display constants, so all three are
            ' offered from a result of ExcelXlPropertyDisplayedInType.
            Return ExcelXlPropertyDisplayedInType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpropertydisplayedin.xldisplaypropertyintooltip"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' Apart from the value in Execute, this action is built exactly like the other two
            ' display constants' actions.
            MyBase.New("noparam", attributes, ExcelXlPropertyDisplayedInType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' IntegerType.Result builds the typed result in one call. The group elements, by
            ' contrast, create an empty Result and set only its TypeId.
            Dim returnResult As Result = IntegerType.Result(2)

            accessor.result = returnResult
            ' Setting resolved is the last change to the accessor before returning, as in every
            ' Execute in this document.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Group element for the pivot-table property display constants. It is reached from ExcelType and
''' is the subject of xlDisplayPropertyInPivotTable, xlDisplayPropertyInTooltip and
''' xlDisplayPropertyInPivotTableAndTooltip.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlPropertyDisplayedInResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None marks this resolver as a group element, like XlPriorityResolver. Its action yields
        ' a type marker rather than an integer.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercased, this gives "xlpropertydisplayedin", which is both the ImageKeys string
            ' and, after "excel.", the Id.
            Return "XlPropertyDisplayedIn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Its result type is the subject type of its three constants, which is what links the
            ' group to its members.
            Return ExcelXlPropertyDisplayedInType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Like the other group resolvers, this one hangs off ExcelType. Its constants hang off
            ' ExcelXlPropertyDisplayedInType instead.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpropertydisplayedin"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' This group key matches the lowercased Name, unlike the shared "constant" key its
            ' members use.
            Return "xlpropertydisplayedin"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' ExcelType.Id and ExcelXlPropertyDisplayedInType.Id are passed in the same order as
            ' SubjectTypeIds and ResultTypeIds above: the subject first, then the result.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPropertyDisplayedInType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Group elements are accepted only without arguments, the same test the constants use.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only the type is set, as with the other group elements.
            Dim returnResult As New Result
            ' A Result of this type is what the three display constants name as their subject. No
            ' integer value is attached to it.
            returnResult.TypeId = ExcelXlPropertyDisplayedInType.Id

            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Constant of the XlPTSelectionMode group. It resolves to 4.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlBlanksResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        ' One Constant action is registered. Its nested class declares the selection mode group as
        ' its subject.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xlblanks", the last segment of the Id below.
            Return "xlBlanks"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' ExcelXlPTSelectionModeType.Id ties this constant to XlPTSelectionModeResolver, whose
            ' ResultTypeIds returns the same id.
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The Id is the selection mode group id, a dot, and the lowercased Name.
            Return "excel.xlptselectionmode.xlblanks"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' The group id and the integer id match this class's SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlPTSelectionModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No other resolver in this document returns 4, so within this document the integer
            ' alone identifies this constant.
            Dim returnResult As Result = IntegerType.Result(4)

            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant of the XlPTSelectionMode group. It resolves to 15.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlButtonResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xlbutton", which appears as the last segment of Id.
            Return "xlButton"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is shared by all seven selection mode constants.
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlptselectionmode.xlbutton"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' Only the value in Execute separates this action from those of the other selection
            ' mode constants.
            MyBase.New("noparam", attributes, ExcelXlPTSelectionModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 15 lies between xlBlanks' 4 and xlFirstRow's 256. The selection mode values are not
            ' consecutive, so none can be worked out from another by counting.
            Dim returnResult As Result = IntegerType.Result(15)

            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant of the XlPTSelectionMode group. It resolves to 0.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDataAndLabelResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xldataandlabel", the last segment of the Id below.
            Return "xlDataAndLabel"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' As for the other selection mode constants, the subject is the group type rather than
            ' ExcelType.
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlptselectionmode.xldataandlabel"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' The ids passed here match SubjectTypeIds and ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, ExcelXlPTSelectionModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The test reads only the accessor, so scope and context are ignored.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Zero is a real constant value here, not a sign of an unset result.
            Dim returnResult As Result = IntegerType.Result(0)

            accessor.result = returnResult
            ' The result is stored first and then flagged, so an accessor marked resolved already
            ' holds the 0.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant of the XlPTSelectionMode group. It resolves to 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDataOnlyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xldataonly", the last segment of Id.
            Return "xlDataOnly"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlptselectionmode.xldataonly"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' This action is built like the other selection mode actions; only the integer in
            ' Execute differs.
            MyBase.New("noparam", attributes, ExcelXlPTSelectionModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Within the selection mode group, xlDataAndLabel, xlLabelOnly and xlDataOnly take 0,
            ' 1 and 2, so 2 is unique inside this group.
            Dim returnResult As Result = IntegerType.Result(2)

            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant of the XlPTSelectionMode group. It resolves to 256, which must be kept exactly as
''' written, since scripts compare against the integer.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlFirstRowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xlfirstrow", the last segment of the Id below.
            Return "xlFirstRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The same group subject as the other six selection mode constants.
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlptselectionmode.xlfirstrow"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPTSelectionModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 256 is the largest value among the constants here. It is passed as an integer
            ' literal, well within Integer range.
            Dim returnResult As Result = IntegerType.Result(256)

            accessor.result = returnResult
            ' The resolved flag follows the result assignment, as in every Execute above.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant of the XlPTSelectionMode group. It resolves to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlLabelOnlyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xllabelonly", the last segment of Id.
            Return "xlLabelOnly"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlptselectionmode.xllabelonly"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPTSelectionModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Within the selection mode group only this constant yields 1. In other groups,
            ' xlDisplayPropertyInPivotTable and xlODBCQuery yield 1 as well.
            Dim returnResult As Result = IntegerType.Result(1)

            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant of the XlPTSelectionMode group. It resolves to 3, the same value as
''' xlDisplayPropertyInPivotTableAndTooltip.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlOriginResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xlorigin", the last segment of the Id below.
            Return "xlOrigin"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlptselectionmode.xlorigin"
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
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlPTSelectionModeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 3 is unique within the selection mode group, though it matches
            ' xlDisplayPropertyInPivotTableAndTooltip in the display group.
            Dim returnResult As Result = IntegerType.Result(3)

            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class



''' <summary>
''' Group element for the pivot selection mode constants, reached from ExcelType. It is the subject
''' of xlBlanks, xlButton, xlDataAndLabel, xlDataOnly, xlFirstRow, xlLabelOnly and xlOrigin.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class XlPTSelectionModeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None marks a group element. This group's action produces a type marker for
        ' ExcelXlPTSelectionModeType instead of an integer.
        Dim action_noparam As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action_noparam)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercased, this name gives "xlptselectionmode", which is used as both ImageKeys and
            ' the last segment of Id.
            Return "XlPTSelectionMode"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' This result type is exactly the subject type that all seven selection mode constants
            ' declare, which links the group to its members.
            Return ExcelXlPTSelectionModeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The group is reached from ExcelType, like the other group resolvers in this
            ' document.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' This id is the prefix of the seven selection mode constant ids.
            Return "excel.xlptselectionmode"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlptselectionmode"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' ExcelType.Id goes in as the subject and the group type comes out as the result,
            ' matching the properties above.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPTSelectionModeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim returnResult As New Result
            ' Only the group type id is set. The constants that take this type as their subject
            ' supply the integers.
            returnResult.TypeId = ExcelXlPTSelectionModeType.Id

            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant of the XlQueryType group. It resolves to 7.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlADORecordsetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        ' One Constant action is registered, with the query type group as its subject.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xladorecordset", the last segment of the Id below.
            Return "xlADORecordset"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the query type group, whose ids all start with "excel.xlquerytype".
            ' No group resolver for that type appears alongside these constants.
            Return ExcelXlQueryTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlquerytype.xladorecordset"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' The query type id and the integer id match this class's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlQueryTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 7 is unique among the constants in this document.
            Dim returnResult As Result = IntegerType.Result(7)

            accessor.result = returnResult
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class


''' <summary>
''' Constant of the XlQueryType group. It resolves to 2.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlDAORecordsetResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        ' A single Constant action is registered, the same arrangement as in every other constant
        ' resolver here.
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xldaorecordset", the last segment of Id.
            Return "xlDAORecordset"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject matches xlADORecordset and xlODBCQuery, placing all three in the query
            ' type group.
            Return ExcelXlQueryTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlquerytype.xldaorecordset"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' The constructor arguments match xlADORecordset's action exactly; only Execute
            ' differs.
            MyBase.New("noparam", attributes, ExcelXlQueryTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' 2 recurs in the display and selection mode groups, so this value is told apart only
            ' through SubjectTypeIds.
            Dim returnResult As Result = IntegerType.Result(2)

            accessor.result = returnResult
            ' As in every Execute here, the result is stored before the flag is set, and the
            ' accessor's value is returned.
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' Constant of the XlQueryType group. It resolves to 1.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlODBCQueryResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action_noparam As New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action_noparam)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' Lowercasing gives "xlodbcquery", the last segment of the Id below.
            Return "xlODBCQuery"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Same query type subject as the other two query constants in this document.
            Return ExcelXlQueryTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlquerytype.xlodbcquery"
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
        Public Sub New(attributes As ResolverActionAttributes)
            ' The ids passed here mirror SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, ExcelXlQueryTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepted only with zero parameters; the resolver, scope and context arguments are
            ' not read.
            If (accessor.Has0Params) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Within the query type group the values 7, 2 and 1 are distinct, so each query
            ' constant has its own integer.
            Dim returnResult As Result = IntegerType.Result(1)

            accessor.result = returnResult
            accessor.resolved = True

            ' The integer result is returned from the accessor after being flagged resolved.
            Return accessor.result
        End Function
    End Class

End Class
