' Adds a family of nested ElementResolverAction classes to CreatorResolver, each resolving a
' "creator" step for one kind of wrapped Excel value. Each action's CanHandle checks only the type
' id of accessor.prev.result, the value produced by the preceding element, and compares it with a
' single type id. Its Execute takes that value's Obj, reads its Creator member, wraps it with a
' type's Result factory, stores it in accessor.result, marks the accessor resolved and returns the
' same result. Each constructor passes the base class a step name, the attributes, the id that
' CanHandle tests and the id of the type Execute wraps with; action_lineformat_creator wraps with
' IntegerType rather than ExcelXlCreatorType.
Imports cyrevan.script.common
Imports cyrevan.script.excel.types
Imports System.ComponentModel.Composition

Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_hyperlinks_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' The match depends only on the preceding element's result type, and the resolver, scope
        ''' and context arguments are ignored. If accessor.prev or its result is Nothing, this
        ''' throws NullReferenceException instead of returning False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                            accessor As common.ElementAccessor) As Boolean
            ' Example: when the previous element resolved to a value whose TypeId is
            ' ExcelHyperlinksType.Id, this returns True. Any other id falls through to False.
            If accessor.prev.result.TypeId = ExcelHyperlinksType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Execute reads accessor.prev.result again rather than receiving anything from CanHandle.
        ''' It therefore works on whatever preceding result the accessor holds when it is called.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            ' Obj is the raw object inside the previous result. The wrapper's type id has already
            ' served its purpose in CanHandle and is not used again here.
            Dim obj = accessor.prev.result.Obj
            ' The Creator value is not inspected or checked here. Nothing or any other value goes
            ' straight to the wrapper on the next line.
            Dim creator = obj.Creator
            ' Overwrites accessor.result with the wrapped Creator value. The original hyperlinks
            ' value remains reachable through accessor.prev.result, which is not modified.
            accessor.result = ExcelXlCreatorType.Result(creator)
            ' resolved is set only after result has been assigned, so the accessor never carries
            ' the flag together with the value from before this step.
            accessor.resolved = True
            ' Returns the object just stored, so the return value and accessor.result are the same
            ' object.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles the creator step when the preceding result is an ExcelIconType value. Apart from
    ''' that id, its code is identical to the hyperlinks action, so a change to one Execute body
    ''' usually has to be repeated in the others.
    ''' </summary>
    Public Class action_icon_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The third argument matches the id that CanHandle tests, and the fourth matches the
            ' ExcelXlCreatorType.Result call in Execute. Change them together, or the declared ids
            ' stop describing what the action actually does.
            MyBase.New("icon", attributes, ExcelIconType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            ' Execute does not repeat the id test. If it were called on a result of another type,
            ' it would still read that object's Creator and wrap it as ExcelXlCreatorType.
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelIconSetType values, registered under the step name "iconset".
    ''' </summary>
    Public Class action_iconset_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iconset", attributes, ExcelIconSetType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' Example: a previous result tagged ExcelIconSetType.Id gives True, and any other id
            ' gives False, whatever the resolver, scope or context hold.
            If accessor.prev.result.TypeId = ExcelIconSetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelIconSetConditionType values, registered under the step name
    ''' "iconsetcondition".
    ''' </summary>
    Public Class action_iconsetcondition_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            ' Whatever Creator yields is wrapped as ExcelXlCreatorType, even though the input was
            ' a condition value. The caller gets the creator, not the condition.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelIconSetsType values, named "iconsets". The singular "iconset" step is
    ''' a separate class with its own type id.
    ''' </summary>
    Public Class action_iconsets_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iconsets", attributes, ExcelIconSetsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelIconSetsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            ' Only accessor.result is replaced. accessor.prev and its result are left as they
            ' were, so the iconsets value can still be read from there.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelInteriorType values, registered under the step name "interior".
    ''' </summary>
    Public Class action_interior_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' The test reads accessor.prev.result without checking for Nothing, so an accessor
            ' with no previous result throws here instead of being declined.
            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelLeaderLinesType values, registered under the step name "leaderlines".
    ''' </summary>
    Public Class action_leaderlines_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("leaderlines", attributes, ExcelLeaderLinesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLeaderLinesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            ' Trace: with prev.result holding a leader lines value, Obj yields the underlying
            ' object and Creator is read from it. ExcelXlCreatorType.Result wraps that value, and
            ' the same wrapped result is both stored and returned.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelLegendType values, registered under the step name "legend".
    ''' </summary>
    Public Class action_legend_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legend", attributes, ExcelLegendType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' Only ExcelLegendType.Id is compared here. The legend entry, entries and key values
            ' are tested by their own actions further down.
            If accessor.prev.result.TypeId = ExcelLegendType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelLegendEntriesType values, registered under the step name
    ''' "legendentries".
    ''' </summary>
    Public Class action_legendentries_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legendentries", attributes, ExcelLegendEntriesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendEntriesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            ' The wrapped result has the same form as in the other ExcelXlCreatorType actions, so
            ' every such step ends with a result built by the same factory.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelLegendEntryType values, registered under the step name "legendentry".
    ''' </summary>
    Public Class action_legendentry_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legendentry", attributes, ExcelLegendEntryType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' Matching is by type id alone, so any result tagged ExcelLegendEntryType.Id is
            ' accepted, whatever object its Obj holds.
            If accessor.prev.result.TypeId = ExcelLegendEntryType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelLegendKeyType values, registered under the step name "legendkey".
    ''' </summary>
    Public Class action_legendkey_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("legendkey", attributes, ExcelLegendKeyType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLegendKeyType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            ' Setting resolved after the result keeps the same order as every other Execute here,
            ' so the flag and the value stay consistent across all steps.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelLinearGradientType values, registered under the step name
    ''' "lineargradient".
    ''' </summary>
    Public Class action_lineargradient_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("lineargradient", attributes, ExcelLinearGradientType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' Returns True only for ExcelLinearGradientType.Id. Execute is written on the
            ' assumption that the previous result has passed this test.
            If accessor.prev.result.TypeId = ExcelLinearGradientType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelLineFormatType values, named "lineformat". It is the one action in
    ''' this class whose declared result type is IntegerType.
    ''' </summary>
    Public Class action_lineformat_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The fourth argument is IntegerType.Id rather than ExcelXlCreatorType.Id, which
            ' matches the IntegerType.Result call in Execute. If either is changed, the other must
            ' change with it.
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            ' The result is built by IntegerType.Result instead of ExcelXlCreatorType.Result.
            ' After a lineformat step, the accessor therefore does not hold the ExcelXlCreatorType
            ' result that the other steps here produce.
            accessor.result = IntegerType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelLinkFormatType values, registered under the step name "linkformat".
    ''' Unlike lineformat just above, it wraps as ExcelXlCreatorType.
    ''' </summary>
    Public Class action_linkformat_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("linkformat", attributes, ExcelLinkFormatType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelLinkFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            ' The Creator read from the link format object is wrapped as ExcelXlCreatorType,
            ' matching the fourth argument given to the base constructor.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelListColumnType values, registered under the step name "listcolumn".
    ''' </summary>
    Public Class action_listcolumn_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' Example: a previous result tagged ExcelListColumnType.Id gives True, and any other
            ' id gives False.
            If accessor.prev.result.TypeId = ExcelListColumnType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelListColumnsType values, named "listcolumns". It is a separate class
    ''' from the singular listcolumn step and tests a different id constant.
    ''' </summary>
    Public Class action_listcolumns_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listcolumns", attributes, ExcelListColumnsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListColumnsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            ' accessor.result now holds the wrapped Creator, not the columns value. The columns
            ' value stays available only through accessor.prev.result.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelListDataFormatType values, registered under the step name
    ''' "listdataformat".
    ''' </summary>
    Public Class action_listdataformat_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListDataFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            ' Obj is taken from the previous result without a Nothing check. If that result holds
            ' no object, reading Creator on the next line fails rather than producing an empty
            ' result.
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelListObjectType values, registered under the step name "listobject".
    ''' </summary>
    Public Class action_listobject_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' Only the preceding result's type id is compared; the resolver, scope and context are
            ' passed in but not read.
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelListObjectsType values, registered under the step name "listobjects".
    ''' </summary>
    Public Class action_listobjects_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listobjects", attributes, ExcelListObjectsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            ' The flag is set only after the wrapped value has been stored, so a resolved accessor
            ' always carries this step's result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelListRowType values, registered under the step name "listrow".
    ''' </summary>
    Public Class action_listrow_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listrow", attributes, ExcelListRowType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' Returns True only when the previous result's TypeId equals ExcelListRowType.Id.
            ' Execute depends on that result being present, just as this test does.
            If accessor.prev.result.TypeId = ExcelListRowType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelListRowsType values, named "listrows". It is separate from the
    ''' singular listrow step and tests a different id constant.
    ''' </summary>
    Public Class action_listrows_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listrows", attributes, ExcelListRowsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListRowsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            ' The rows value is replaced in accessor.result by its wrapped Creator. The previous
            ' result itself is left unchanged.
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Creator step for ExcelMailerType values, named "mailer". It follows the same
    ''' ExcelXlCreatorType pattern as every action here except lineformat.
    ''' </summary>
    Public Class action_mailer_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("mailer", attributes, ExcelMailerType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                    accessor As common.ElementAccessor) As Boolean
            ' Example: when the preceding element produced an ExcelMailerType value, this returns
            ' True and Execute wraps that value's Creator. Any other id gives False.
            If accessor.prev.result.TypeId = ExcelMailerType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As common.Scope, context As common.ElementContext, _
                                        accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim creator = obj.Creator
            accessor.result = ExcelXlCreatorType.Result(creator)
            accessor.resolved = True
            ' Returns the same object it stored in accessor.result, so callers that use either the
            ' return value or the accessor see the same result.
            Return accessor.result
        End Function

    End Class

End Class
