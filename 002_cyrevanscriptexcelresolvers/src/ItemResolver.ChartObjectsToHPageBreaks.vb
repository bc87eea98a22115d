' Each nested action resolves an indexed item lookup on an Excel collection value during script
' element resolution, pairing one collection type Id with the type Id of the elements it produces.
' CanHandle compares only the TypeId of the previous accessor's result with the action's
' collection type. Execute does no type check of its own, so it relies on that match. Execute
' takes the previous result's wrapped object, parses the accessor's first parameter with
' ScriptUtils.ParseAccessorParam and calls Item on the object through late binding. The returned
' object is wrapped by an element type's Result factory and stored back on the accessor, which is
' then marked resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Partial Public Class ItemResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_chartobjects_item
        Inherits ElementResolverAction

        ''' <summary>
        ''' Matching rests on the TypeId of the previous accessor's result alone. accessor.prev and
        ''' its result are read without a null check, so a previous accessor with a result already
        ''' set is a precondition; otherwise a NullReferenceException is thrown.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' parent is typed Object, so parent.Item(param1) is bound at run time against whatever
        ''' object the previous result wraps. An error raised by that call, or by a missing Item
        ''' member, propagates out of this method unchanged.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            ' The lookup receives whatever ScriptUtils.ParseAccessorParam returns for
            ' accessor.param1, not param1 as stored on the accessor. Any conversion of the index
            ' or key therefore happens there and not in this action.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            ' The found item is wrapped with the generic ObjectType.Result rather than a
            ' chart-specific factory, so the next accessor in the chain sees a generic object
            ' result.
            accessor.result = ObjectType.Result(actionResult)
            ' accessor.result is assigned before resolved is set. If Item or the Result factory
            ' throws, the accessor is left with neither a new result nor a resolved flag set by
            ' this method.
            accessor.resolved = True
            ' The same wrapped value is stored on the accessor and returned, so a caller may read
            ' it from either place.
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Same late-bound lookup as the chart-objects action, for a charts collection. Its items are
    ''' also wrapped generically with ObjectType.
    ''' </summary>
    Public Class action_charts_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor gets the action name, the attributes, then two type Ids. The
            ' first Id is the collection type that CanHandle tests, and the second is the type
            ' whose Result factory Execute uses, here ObjectType.
            MyBase.New("charts", attributes, ExcelChartsType.Id, ObjectType.Id)
        End Sub

        ''' <summary>
        ''' For example, a previous result carrying ExcelChartsType.Id gives True. A result carrying
        ''' any other Id, including the ObjectType that this action itself produces, gives False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            accessor.result = ObjectType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a color scale criteria collection and wraps each item as a single criterion.
    ''' </summary>
    Public Class action_colorscalecriteria_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The input Id is the plural criteria type and the output Id is the singular criterion
            ' type. The output is also the factory used in Execute, so the two must be changed
            ' together.
            MyBase.New("colorscalecriteria", attributes, ExcelColorScaleCriteriaType.Id, ExcelColorScaleCriterionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A criterion result returned earlier by this action carries a different Id from the
            ' criteria collection, so this check rejects it and the same item lookup cannot be
            ' applied to it twice.
            If accessor.prev.result.TypeId = ExcelColorScaleCriteriaType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            accessor.result = ExcelColorScaleCriterionType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a color stops collection and wraps each item as a single color stop.
    ''' </summary>
    Public Class action_colorstops_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' ExcelColorStopsType.Id is the Id that CanHandle accepts, and ExcelColorStopType.Id
            ' matches the factory used on the result.
            MyBase.New("colorstops", attributes, ExcelColorStopsType.Id, ExcelColorStopType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelColorStopsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            ' The color stop is wrapped so that its TypeId can be matched by whichever action
            ' handles the next accessor.
            accessor.result = ExcelColorStopType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a comments collection and wraps each item as a comment.
    ''' </summary>
    Public Class action_comments_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("comments", attributes, ExcelCommentsType.Id, ExcelCommentType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCommentsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            ' Item receives the parsed parameter as is. Whether it is treated as a position or a
            ' key is decided by the wrapped object at run time, not here.
            actionResult = parent.Item(param1)

            accessor.result = ExcelCommentType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a connections collection, but wraps each item with the workbook connection type
    ''' rather than a type named after the collection.
    ''' </summary>
    Public Class action_connections_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The output Id, ExcelWorkbookConnectionType.Id, does not follow the collection's
            ' name. Keep it in step with the factory called in Execute.
            MyBase.New("connections", attributes, ExcelConnectionsType.Id, ExcelWorkbookConnectionType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelConnectionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            accessor.result = ExcelWorkbookConnectionType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a cube fields collection and wraps each item as a cube field.
    ''' </summary>
    Public Class action_cubefields_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cubefields", attributes, ExcelCubeFieldsType.Id, ExcelCubeFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCubeFieldsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            ' There is no Try block, so an invalid index or name makes the whole resolution step
            ' fail with the exception from Item.
            actionResult = parent.Item(param1)

            accessor.result = ExcelCubeFieldType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a custom properties collection and wraps each item as a custom property.
    ''' </summary>
    Public Class action_customproperties_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customproperties", attributes, ExcelCustomPropertiesType.Id, ExcelCustomPropertyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCustomPropertiesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            ' The custom property is wrapped before it is stored, so accessor.result always holds
            ' a factory result, never the raw object.
            accessor.result = ExcelCustomPropertyType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a custom views collection and wraps each item as a custom view.
    ''' </summary>
    Public Class action_customviews_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("customviews", attributes, ExcelCustomViewsType.Id, ExcelCustomViewType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The check only matches the custom views collection type. Any other TypeId, including
            ' that of a single custom view, returns False.
            If accessor.prev.result.TypeId = ExcelCustomViewsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            accessor.result = ExcelCustomViewType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a data labels collection and wraps each item as a data label.
    ''' </summary>
    Public Class action_datalabels_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ExcelDataLabelType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            ' The previous result's Obj is used directly as the target of Item. Nothing in this
            ' method checks that it is non-null before the call.
            actionResult = parent.Item(param1)

            accessor.result = ExcelDataLabelType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a dialogs collection and wraps each item as a dialog.
    ''' </summary>
    Public Class action_dialogs_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("dialogs", attributes, ExcelDialogsType.Id, ExcelDialogType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDialogsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            ' The dialog is wrapped with ExcelDialogType.Result, the same type passed as the
            ' output Id in the constructor.
            accessor.result = ExcelDialogType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes an errors collection and wraps each item as an error.
    ''' </summary>
    Public Class action_errors_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("errors", attributes, ExcelErrorsType.Id, ExcelErrorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelErrorsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            ' The single parsed parameter is the only argument passed to Item. Any further
            ' accessor parameters are not read by this action.
            actionResult = parent.Item(param1)

            accessor.result = ExcelErrorType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a filters collection and wraps each item as a filter.
    ''' </summary>
    Public Class action_filters_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("filters", attributes, ExcelFiltersType.Id, ExcelFilterType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFiltersType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            ' As in the other actions, result and resolved are set only after a successful lookup
            ' and wrap.
            accessor.result = ExcelFilterType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a format conditions collection but, like the chart actions, wraps items with the
    ''' generic ObjectType.
    ''' </summary>
    Public Class action_formatconditions_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' ObjectType.Id is the output Id here because Execute uses ObjectType.Result, not a
            ' format-condition-specific factory.
            MyBase.New("formatconditions", attributes, ExcelFormatConditionsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            accessor.result = ObjectType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Indexes a group shapes collection and wraps each item with the plain shape type,
    ''' ExcelShapeType.
    ''' </summary>
    Public Class action_groupshapes_item
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The output Id is ExcelShapeType.Id rather than a group-shape type, matching the
            ' factory used in Execute.
            MyBase.New("groupshapes", attributes, ExcelGroupShapesType.Id, ExcelShapeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGroupShapesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim parent As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim actionResult As Object

            actionResult = parent.Item(param1)

            ' The item found in the group is wrapped with ExcelShapeType.Result, the plain shape
            ' type's factory.
            accessor.result = ExcelShapeType.Result(actionResult)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

    Partial Public Class action_hpagebreaks_item
        Inherits ElementResolverAction

        ''' <summary>
        ''' Registers the action under "hpagebreaks", pairing the horizontal page breaks collection
        ''' type with the single page break type.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("hpagebreaks", attributes, ExcelHPageBreaksType.Id, ExcelHPageBreakType.Id)
        End Sub

        ''' <summary>
        ''' Like the other checks, this compares only the previous result's TypeId with
        ''' ExcelHPageBreaksType.Id and needs accessor.prev.result to be set.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHPageBreaksType.Id Then
                Return True
            End If
            Return False
        End Function

    End Class


End Class
