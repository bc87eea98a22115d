' Exposes eight Boolean display and history settings of Excel objects as script members that a
' script can both read and assign. Each exported resolver names one member, declares which Excel
' subject types it applies to and that it yields a Boolean, and registers one nested action per
' subject type in InitializeMetadata. ShowBubbleSize and ShowCategoryName register two actions,
' one each for data label and data labels; the others register one. During evaluation an action's
' CanHandle accepts only when the previous step's result has its subject TypeId. Execute then
' either writes the incoming value to the same-named property of the wrapped object or reads that
' property back, marking the accessor resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

#Region "ShowAsAvailablePivotTableStyle"
''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container importing that contract can discover this resolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowAsAvailablePivotTableStyleResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list. The action carries the subject and result type ids, so
    ''' the resolver answers for a member only through the actions added here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolverAction As IElementResolverAction
        ' ResolverActionAttributes.none passes no extra attribute flags to the action.
        resolverAction = New action_tablestyle_showasavailablepivottablestyle(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
    End Sub

    ''' <summary>
    ''' Name is the member name that scripts use, written in the same form as the Excel property the
    ''' action reads and writes.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowAsAvailablePivotTableStyle"
        End Get
    End Property

    ''' <summary>
    ''' A single subject id, so only table style results can reach this member.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTableStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Reading the member yields a Boolean, and this id advertises that result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Shared Id can be read without an instance; TypeId below returns the same string so that
    ''' instance and class lookups agree.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showasavailablepivottablestyle"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' ImageKeys gives the key used to pick an image for this member; it is the id without the
    ''' prefix.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showasavailablepivottablestyle"
        End Get
    End Property

    ''' <summary>
    ''' Nested action that does the actual get or set on a table style object.
    ''' </summary>
    Class action_tablestyle_showasavailablepivottablestyle
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the label "tablestyle", the attributes, the subject
            ' type id and the result type id, matching the resolver's SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' Accepts only when the previous step produced an ExcelTableStyleType result.
        ''' accessor.prev and its result must already be set, because both are dereferenced without
        ''' a check.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTableStyleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Handles both reading and assignment of the member; which one runs depends on
        ''' accessor.isSettingValue, and the same accessor carries the input value and receives the
        ''' output.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Assignment branch: the script assigned a value to the member, and that value arrives
            ' in accessor.value.
            If accessor.isSettingValue Then
                ' BooleanVal of the incoming value goes through ScriptUtils.UndoubleQuotes and is
                ' held as a String, so the property assignment below gets a String and any
                ' conversion happens in that assignment.
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                ' Obj is the underlying object wrapped by the previous step's result; the property
                ' is read or written on it directly.
                Dim exObj = accessor.prev.result.Obj
                exObj.ShowAsAvailablePivotTableStyle = value
                ' After an assignment the step evaluates to the same table style wrapper it was
                ' applied to, not to the Boolean, so the subject stays available to later steps.
                accessor.result = accessor.prev.result
                ' Setting resolved to True marks this step as handled.
                accessor.resolved = True
            Else
                ' Read branch: it reads from the same wrapped object the assignment branch writes
                ' to.
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowAsAvailablePivotTableStyle
                ' BooleanType.Result wraps the raw property value so that its TypeId matches the
                ' advertised result type.
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            ' The result returned here is the same object stored in accessor.result, so callers
            ' may use either one.
            Return accessor.result
        End Function

    End Class
End Class
#End Region

#Region "ShowAsAvailableTableStyle"
''' <summary>
''' Same pattern as the pivot table style resolver and the same subject type. The two differ in
''' Name, Id and the property they touch, so both can apply to one table style result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowAsAvailableTableStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverAction As IElementResolverAction
        resolverAction = New action_tablestyle_showasavailabletablestyle(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowAsAvailableTableStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelTableStyleType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' The Id must differ from every other resolver's Id; only the suffix distinguishes
            ' this one from excel.showasavailablepivottablestyle.
            Return "excel.showasavailabletablestyle"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showasavailabletablestyle"
        End Get
    End Property

    ''' <summary>
    ''' Action for table style subjects; its Execute mirrors the pivot table variant but reads and
    ''' writes ShowAsAvailableTableStyle.
    ''' </summary>
    Class action_tablestyle_showasavailabletablestyle
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' A match depends only on the previous result's TypeId; the resolver, scope and context
        ''' arguments are not consulted.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTableStyleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                exObj.ShowAsAvailableTableStyle = value
                ' As in the other setters, the assignment returns the table style wrapper rather
                ' than the new flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowAsAvailableTableStyle
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
#End Region

#Region "ShowAutoFilter"
''' <summary>
''' Applies to list objects instead of table styles; otherwise it follows the same register, match
''' and execute flow.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowAutoFilterResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverAction As IElementResolverAction
        resolverAction = New action_listobject_showautofilter(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowAutoFilter"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' ExcelListObjectType.Id is the only subject, so CanHandle below must test that same
            ' id or the action would never match.
            Return ExcelListObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showautofilter"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showautofilter"
        End Get
    End Property

    Class action_listobject_showautofilter
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label is "listobject", and the subject id passed here matches the one tested in
            ' CanHandle.
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Writes or reads ShowAutoFilter on the list object wrapped by the previous step.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                exObj.ShowAutoFilter = value
                ' An assignment yields the list object wrapper, so later steps still operate on
                ' the list object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowAutoFilter
                ' The read value is wrapped as a Boolean result; the list object is not carried
                ' forward on a read.
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
#End Region

#Region "ShowBubbleSize"
''' <summary>
''' This resolver covers two subject types, a single data label and a data labels collection,
''' through two actions that touch the same property.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowBubbleSizeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Both actions are added to _actions; each one's CanHandle accepts a different subject TypeId,
    ''' so at most one of them matches a given previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolverAction As IElementResolverAction
        resolverAction = New action_datalabel_showbubblesize(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
        resolverAction = New action_datalabels_showbubblesize(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowBubbleSize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Several subject ids are joined with a comma; if the two ids were A and B, the result
            ' would be the string "A,B".
            Return ExcelDataLabelType.Id + "," + ExcelDataLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showbubblesize"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showbubblesize"
        End Get
    End Property

    ''' <summary>
    ''' Action for a single data label subject.
    ''' </summary>
    Class action_datalabel_showbubblesize
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads or writes ShowBubbleSize on the single data label object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                exObj.ShowBubbleSize = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowBubbleSize
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Action for a data labels collection; apart from the subject type and label it is identical
    ''' to the single-label action above.
    ''' </summary>
    Class action_datalabels_showbubblesize
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' Tests ExcelDataLabelsType.Id, the second entry in SubjectTypeIds, and so rejects single
        ''' data label results that the other action handles.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                ' The property is written on the collection object itself, not on each label
                ' within it.
                exObj.ShowBubbleSize = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowBubbleSize
                ' Reads ShowBubbleSize from the collection object as a whole.
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
#End Region

#Region "ShowCategoryName"
''' <summary>
''' Same two-action layout as ShowBubbleSize, applied to ShowCategoryName for data label and data
''' labels subjects.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowCategoryNameResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registration order is data label first, then data labels; because their subject ids differ,
    ''' the order does not decide which action matches.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolverAction As IElementResolverAction
        resolverAction = New action_datalabel_showcategoryname(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
        resolverAction = New action_datalabels_showcategoryname(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowCategoryName"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Lists the same two subject ids as the ShowBubbleSize resolver and in the same order.
            Return ExcelDataLabelType.Id + "," + ExcelDataLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showcategoryname"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showcategoryname"
        End Get
    End Property

    ''' <summary>
    ''' Single data label action for ShowCategoryName.
    ''' </summary>
    Class action_datalabel_showcategoryname
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Assigns or reads ShowCategoryName on the single data label object from the previous
        ''' step.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                exObj.ShowCategoryName = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowCategoryName
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
    ''' <summary>
    ''' Collection action for ShowCategoryName.
    ''' </summary>
    Class action_datalabels_showcategoryname
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                ' The flag is written on the data labels collection object.
                exObj.ShowCategoryName = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowCategoryName
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
#End Region

#Region "ShowChartTipNames"
''' <summary>
''' Works at the application level: the subject is the Excel application wrapper, not a document
''' object.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowChartTipNamesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverAction As IElementResolverAction
        ' The only action is for the application subject type.
        resolverAction = New action_application_showcharttipnames(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowChartTipNames"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showcharttipnames"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showcharttipnames"
        End Get
    End Property

    ''' <summary>
    ''' Action for application subjects; the label passed to the base is "application".
    ''' </summary>
    Class action_application_showcharttipnames
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Reads or writes ShowChartTipNames on the application object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                exObj.ShowChartTipNames = value
                ' An assignment yields the application wrapper, so later steps keep operating on
                ' the application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowChartTipNames
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
#End Region

#Region "ShowChartTipValues"
''' <summary>
''' The application-level counterpart for ShowChartTipValues, with the same structure as
''' ShowChartTipNames.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowChartTipValuesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverAction As IElementResolverAction
        resolverAction = New action_application_showcharttipvalues(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowChartTipValues"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    ''' <summary>
    ''' Id differs from excel.showcharttipnames only in its last word, which keeps the two
    ''' application resolvers apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showcharttipvalues"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showcharttipvalues"
        End Get
    End Property

    Class action_application_showcharttipvalues
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' Matches application results, so this action and the ShowChartTipNames action both accept
        ''' the same subject and are separated only by member name.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Writes or reads ShowChartTipValues on the application object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                exObj.ShowChartTipValues = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowChartTipValues
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
#End Region

#Region "ShowConflictHistory"
''' <summary>
''' Workbook-level resolver: its only action accepts workbook results and touches
''' ShowConflictHistory.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowConflictHistoryResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverAction As IElementResolverAction
        resolverAction = New action_workbook_showconflicthistory(ResolverActionAttributes.none)
        _actions.Add(resolverAction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowConflictHistory"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' ExcelWorkbookType.Id restricts this member to workbook subjects.
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showconflicthistory"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showconflicthistory"
        End Get
    End Property

    ''' <summary>
    ''' Action for workbook subjects; the label passed to the base is "workbook".
    ''' </summary>
    Class action_workbook_showconflicthistory
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub
        ''' <summary>
        ''' Rejects any previous result whose TypeId is not the workbook type, including the table
        ''' style, list object, data label and application types used above.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Sets or gets ShowConflictHistory on the wrapped workbook object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim exObj = accessor.prev.result.Obj
                exObj.ShowConflictHistory = value
                ' An assignment evaluates to the workbook wrapper, so later steps still see the
                ' workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim exObj = accessor.prev.result.Obj
                Dim wbVal = exObj.ShowConflictHistory
                ' Local variable wbVal holds the raw property value before it is wrapped as a
                ' Boolean result.
                accessor.result = BooleanType.Result(wbVal)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class
End Class
#End Region
