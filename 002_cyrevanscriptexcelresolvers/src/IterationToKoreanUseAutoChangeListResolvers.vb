' Exposes eight Excel object-model properties to the script engine, each through a MEF-exported
' resolver class paired with one nested action class. Each resolver declares a display name, a
' subject type id, a result type id, a dotted type id and an image key, and InitializeMetadata
' adds its single action to the inherited _actions list. Each action receives an ElementAccessor
' whose prev.result holds the object produced by the preceding step. CanHandle accepts that object
' only when its TypeId matches the subject type, and Execute then writes the named property from
' accessor.value or reads it and wraps it as a typed result. Six resolvers support both reading
' and writing; Justify and Key only read, and every Execute sets accessor.resolved and returns
' whatever it stored in accessor.result.
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it; without the attribute, MEF-based discovery never sees the
''' resolver.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class IterationResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the resolver's only action with default attributes and registers it in the inherited
    ''' _actions list, which is where this resolver's behaviour actually lives.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_application_iteration = New action_application_iteration(ResolverActionAttributes.Default)

        _actions.Add(_action_application_iteration)
    End Sub

    ''' <summary>
    ''' Display name of the resolver; it matches the Excel property that the action reads and writes
    ''' on the application object.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Iteration"
        End Get
    End Property

    ''' <summary>
    ''' Subject type id; keep it equal to the subject id passed to the action's constructor and to
    ''' the case tested in CanHandle, or the declared metadata and the runtime check will disagree.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    ''' <summary>
    ''' Declared result type for reads; it matches the BooleanType.Result wrapping done in Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver's type id without an instance; the "excel."
    ''' prefix plus the lower-cased property name follows the same scheme as every other resolver
    ''' here.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.iteration"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so the instance and static type ids can never diverge.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Image key is the lower-cased property name, the same pattern used by every resolver here.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "iteration"
        End Get
    End Property

    ''' <summary>
    ''' The nested action does the real work: it checks the incoming subject, then gets or sets the
    ''' Iteration property on it.
    ''' </summary>
    Public Class action_application_iteration
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the subject label "application", the attributes, and the subject and result
            ' type ids; the last two mirror the outer resolver's SubjectTypeIds and ResultTypeIds.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Decides purely on the type id of the previous step's result: an
            ' ExcelApplicationType.Id result returns True, while a workbook or range result falls
            ' to Case Else and returns False.
            Select Case accessor.prev.result.TypeId
                Case ExcelApplicationType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Branches on accessor.isSettingValue: the set path writes the property, and the get path
        ''' reads it and wraps it as a Boolean result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is taken through its BooleanVal form and passed through
                ' ScriptUtils.UndoubleQuotes before it is assigned.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.Iteration = val
                ' After a write the result stays the application object itself rather than the
                ' assigned value, so a step that follows the assignment still operates on the
                ' application.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                ' The property is read from whatever object the previous step produced; CanHandle
                ' has already limited that to an application-typed result.
                Dim val = obj.Iteration
                ' Wrapping through BooleanType.Result gives the value the same type id this
                ' resolver declares in ResultTypeIds.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Published through MEF under IElementResolver in the same way as the other resolvers in this
''' group.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class JustifyResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single range action that reads Justify.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_range_justify = New action_range_justify(ResolverActionAttributes.Default)

        _actions.Add(_action_range_justify)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Justify"
        End Get
    End Property

    ''' <summary>
    ''' Subject is an Excel range; this must agree with the action's constructor and with its
    ''' CanHandle case.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is declared only as a generic object, matching the ObjectType.Result wrapping in
    ''' Execute.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.justify"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "justify"
        End Get
    End Property

    Public Class action_range_justify
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The label "range" and the two type ids mirror the outer resolver's metadata.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose TypeId is ExcelRangeType.Id; any other subject
            ' type returns False.
            Select Case accessor.prev.result.TypeId
                Case ExcelRangeType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' There is no isSettingValue branch here, so Execute reads Justify from the range and
        ''' wraps the outcome even when the accessor carries a value to set.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.Justify
            ' ObjectType.Result wraps the returned value without narrowing it to a specific script
            ' type.
            accessor.result = ObjectType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Published through MEF under IElementResolver, like the resolvers above it.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class KeepChangeHistoryResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single workbook action that gets or sets KeepChangeHistory.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_workbook_keepchangehistory = New action_workbook_keepchangehistory(ResolverActionAttributes.Default)

        _actions.Add(_action_workbook_keepchangehistory)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "KeepChangeHistory"
        End Get
    End Property

    ''' <summary>
    ''' Subject is an Excel workbook, so this resolver only applies after a step that yields a
    ''' workbook-typed result.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.keepchangehistory"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "keepchangehistory"
        End Get
    End Property

    Public Class action_workbook_keepchangehistory
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The label "workbook" and the two type ids match the outer SubjectTypeIds and
            ' ResultTypeIds.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result typed ExcelWorkbookType.Id is accepted; an application or
            ' range result returns False.
            Select Case accessor.prev.result.TypeId
                Case ExcelWorkbookType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Follows the same get/set split as the Iteration action; only the property name and
            ' subject type differ.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.KeepChangeHistory = val
                ' Keeps the workbook as the result after a write, so any step that follows
                ' continues from the workbook rather than from the Boolean.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.KeepChangeHistory
                ' Reads are returned as a Boolean result, consistent with ResultTypeIds.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Published through MEF under IElementResolver.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class KernedPairsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single text-effect-format action that gets or sets KernedPairs.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_texteffectformat_kernedpairs = New action_texteffectformat_kernedpairs(ResolverActionAttributes.Default)

        _actions.Add(_action_texteffectformat_kernedpairs)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "KernedPairs"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelTextEffectFormatType.Id
        End Get
    End Property

    ''' <summary>
    ''' The result is an Office tri-state type rather than a Boolean, which is why this action's
    ''' getter and setter differ from the Boolean resolvers.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.kernedpairs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "kernedpairs"
        End Get
    End Property

    Public Class action_texteffectformat_kernedpairs
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The label "texteffectformat" and the type ids mirror the outer metadata, including
            ' the tri-state result id.
            MyBase.New("texteffectformat", attributes, ExcelTextEffectFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed ExcelTextEffectFormatType.Id.
            Select Case accessor.prev.result.TypeId
                Case ExcelTextEffectFormatType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the Boolean resolvers, the setter takes the value through AnyVal before
                ' UndoubleQuotes, matching the tri-state result type instead of forcing a Boolean.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.KernedPairs = val
                ' After a write the text effect format object stays the result, so chained steps
                ' keep working on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.KernedPairs
                ' Reads are wrapped by OfficeMsoTriStateType.Result, giving the tri-state type id
                ' declared in ResultTypeIds.
                accessor.result = OfficeMsoTriStateType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Published through MEF under IElementResolver.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class KeyResolver
    Inherits AbstractExcelCollectionResolver

    ''' <summary>
    ''' Registers the single sort-field action that reads Key.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_sortfield_key = New action_sortfield_key(ResolverActionAttributes.Default)

        _actions.Add(_action_sortfield_key)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Key"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSortFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is declared as an Excel range, so a following step can treat the key the
            ' way it would treat any range result.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.key"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "key"
        End Get
    End Property

    Public Class action_sortfield_key
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The label "sortfield" and the two type ids mirror the outer resolver's metadata.
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed ExcelSortFieldType.Id.
            Select Case accessor.prev.result.TypeId
                Case ExcelSortFieldType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        ''' <summary>
        ''' Read-only: there is no isSettingValue check, so Key is read and returned even when a
        ''' value is being assigned.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.Key
            ' ExcelRangeType.Result gives the value the range type id, which lets range-subject
            ' resolvers such as JustifyResolver accept it in a later step.
            accessor.result = ExcelRangeType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Published through MEF under IElementResolver; this is the first of three resolvers that share
''' the spelling-options subject.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class KoreanCombineAuxResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single spelling-options action that gets or sets KoreanCombineAux.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_spellingoptions_koreancombineaux = New action_spellingoptions_koreancombineaux(ResolverActionAttributes.Default)

        _actions.Add(_action_spellingoptions_koreancombineaux)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "KoreanCombineAux"
        End Get
    End Property

    ''' <summary>
    ''' Three resolvers declare this same spelling-options subject; the engine tells them apart by
    ''' their names and type ids, not by subject.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.koreancombineaux"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "koreancombineaux"
        End Get
    End Property

    Public Class action_spellingoptions_koreancombineaux
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The label "spellingoptions" and the type ids are identical across the three
            ' spelling-options actions; only the property each one touches differs.
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed ExcelSpellingOptionsType.Id.
            Select Case accessor.prev.result.TypeId
                Case ExcelSpellingOptionsType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same get/set split as the other Boolean resolvers, applied to KoreanCombineAux.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.KoreanCombineAux = val
                ' The spelling options object stays the result after a write, so a chained step
                ' can set another spelling option on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.KoreanCombineAux
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Published through MEF under IElementResolver, sharing the spelling-options subject with its
''' neighbours.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class KoreanProcessCompoundResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single spelling-options action that gets or sets KoreanProcessCompound.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_spellingoptions_koreanprocesscompound = New action_spellingoptions_koreanprocesscompound(ResolverActionAttributes.Default)

        _actions.Add(_action_spellingoptions_koreanprocesscompound)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "KoreanProcessCompound"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Follows the "excel." plus lower-cased name scheme, which keeps it distinct from the
            ' other spelling-options resolvers.
            Return "excel.koreanprocesscompound"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "koreanprocesscompound"
        End Get
    End Property

    Public Class action_spellingoptions_koreanprocesscompound
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed ExcelSpellingOptionsType.Id; a workbook or
            ' application result returns False.
            Select Case accessor.prev.result.TypeId
                Case ExcelSpellingOptionsType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value is taken as BooleanVal and passed through UndoubleQuotes before it is
                ' assigned, as in the other Boolean setters.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.KoreanProcessCompound = val
                ' Returns the spelling options object rather than the Boolean, which keeps the
                ' chain on the subject.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.KoreanProcessCompound
                ' Reads are wrapped as a Boolean result to match ResultTypeIds.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class

''' <summary>
''' Published through MEF under IElementResolver; this is the last of the three spelling-options
''' resolvers.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class KoreanUseAutoChangeListResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single spelling-options action that gets or sets KoreanUseAutoChangeList.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_spellingoptions_koreanuseautochangelist = New action_spellingoptions_koreanuseautochangelist(ResolverActionAttributes.Default)

        _actions.Add(_action_spellingoptions_koreanuseautochangelist)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "KoreanUseAutoChangeList"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelSpellingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' The type id keeps the same dotted, lower-cased scheme; changing it would also change
            ' the value that TypeId reports.
            Return "excel.koreanuseautochangelist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "koreanuseautochangelist"
        End Get
    End Property

    Public Class action_spellingoptions_koreanuseautochangelist
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("spellingoptions", attributes, ExcelSpellingOptionsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed ExcelSpellingOptionsType.Id.
            Select Case accessor.prev.result.TypeId
                Case ExcelSpellingOptionsType.Id
                    Return True
                Case Else
                    Return False
            End Select
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same get/set split as the other Boolean resolvers, applied to
            ' KoreanUseAutoChangeList.
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.KoreanUseAutoChangeList = val
                ' After a write the result remains the spelling options object, so an assignment
                ' can be followed by further option steps.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.KoreanUseAutoChangeList
                ' Reads are wrapped as a Boolean result, and resolved is set so the accessor
                ' reports this step as handled.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
