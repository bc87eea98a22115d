' Adds integer "count" actions to CountResolver, one nested ElementResolverAction per
' collection-like result type. In every action, CanHandle accepts an element only when
' accessor.prev.result carries that action's type Id. Execute then reads accessor.prev.result.Obj,
' takes its Count through late binding and wraps the number with IntegerType.Result. The accessor
' carries all the state: prev supplies the input, while result and resolved hold the output for
' the next step. The constructors pass a name string, the accepted type Id and IntegerType.Id to
' the base class, and that accepted Id is the same one CanHandle tests.
Imports cyrevan.script.common

Partial Public Class CountResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_adjustments_count
        Inherits ElementResolverAction

        ''' <summary>
        ''' Returns True only when the previous element's result has the ExcelAdjustmentsType Id; a
        ''' result of any other TypeId gives False, so this action's Execute is not chosen for it.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAdjustmentsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is held As Object, so the Count read on the next line is bound at run time, and
            ' the object must expose a Count member when that line runs.
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Count is read once at the moment of resolution; a later change to the adjustments
            ' object does not alter the number already stored in the accessor.
            Dim result As Object = prevResult.Count

            ' IntegerType.Result turns the raw count into an integer-typed result; for an
            ' adjustments object holding 2 entries, this stores IntegerType.Result(2).
            accessor.result = IntegerType.Result(result)
            ' Setting resolved marks the element as done. The same object placed in
            ' accessor.result is returned, so the caller can read the value from either place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_alloweditranges_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the name "alloweditranges", the ExcelAllowEditRangesType Id that CanHandle
            ' tests and the IntegerType Id that matches the kind of result Execute stores.
            MyBase.New("alloweditranges", attributes, ExcelAllowEditRangesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a previous result typed ExcelAllowEditRangesType is accepted; every other
            ' TypeId returns False.
            If accessor.prev.result.TypeId = ExcelAllowEditRangesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Late-bound Count: with four allowed edit ranges the value here is 4, and it becomes
            ' IntegerType.Result(4) below.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_areas_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The type Id given here is the same one CanHandle compares against, so the base class
            ' and CanHandle agree on the accepted input type.
            MyBase.New("areas", attributes, ExcelAreasType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts a previous result only when its TypeId equals ExcelAreasType.Id.
            If accessor.prev.result.TypeId = ExcelAreasType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' For a previous result holding three areas, Count yields 3, so the element resolves
            ' to IntegerType.Result(3).
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            ' The flag is set after accessor.result is assigned, so at no point is the element
            ' marked resolved without a value in place.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_axes_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Registers the name "axes" with ExcelAxesType as the input type and IntegerType as
            ' the output type.
            MyBase.New("axes", attributes, ExcelAxesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The test uses only TypeId; the resolver, scope and context arguments play no part in
            ' the decision.
            If accessor.prev.result.TypeId = ExcelAxesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Count is taken from the axes object held in Obj; if that object reports 0 axes, the
            ' stored result is IntegerType.Result(0).
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_borders_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declares "borders" as an action that turns an ExcelBordersType value into an
            ' IntegerType value.
            MyBase.New("borders", attributes, ExcelBordersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A previous result of any other type, even another collection, returns False here.
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Whatever number the borders object reports as Count is passed on unchanged; nothing
            ' is added or capped.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_calculatedfields_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "calculatedfields", input ExcelCalculatedFieldsType, output IntegerType.
            MyBase.New("calculatedfields", attributes, ExcelCalculatedFieldsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches on ExcelCalculatedFieldsType.Id alone.
            If accessor.prev.result.TypeId = ExcelCalculatedFieldsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' With five calculated fields, Count is 5, and accessor.result becomes
            ' IntegerType.Result(5).
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_calculateditems_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "calculateditems", input ExcelCalculatedItemsType, output IntegerType.
            MyBase.New("calculateditems", attributes, ExcelCalculatedItemsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelCalculatedItemsType.
            If accessor.prev.result.TypeId = ExcelCalculatedItemsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' The count comes from Obj, the wrapped object, not from the accessor's result wrapper
            ' itself.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_calculatedmembers_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "calculatedmembers", input ExcelCalculatedMembersType, output IntegerType.
            MyBase.New("calculatedmembers", attributes, ExcelCalculatedMembersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelCalculatedMembersType.
            If accessor.prev.result.TypeId = ExcelCalculatedMembersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            Dim result As Object = prevResult.Count

            ' The previous element's result is left as it was; only this accessor's result is
            ' replaced by the integer count.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_characters_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "characters", input ExcelCharactersType, output IntegerType.
            MyBase.New("characters", attributes, ExcelCharactersType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the previous result is an ExcelCharactersType value.
            If accessor.prev.result.TypeId = ExcelCharactersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Count is read from the characters object; for a run of 12 characters it would be 12,
            ' stored as IntegerType.Result(12).
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_chartgroups_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "chartgroups", input ExcelChartGroupsType, output IntegerType.
            MyBase.New("chartgroups", attributes, ExcelChartGroupsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelChartGroupsType.
            If accessor.prev.result.TypeId = ExcelChartGroupsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Count is read from the chart groups object through late binding, since prevResult is
            ' declared As Object.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_chartobjects_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "chartobjects", input ExcelChartObjectsType, output IntegerType.
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelChartObjectsType.
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            Dim result As Object = prevResult.Count

            ' A sheet object holding two embedded charts gives Count 2, and this line stores
            ' IntegerType.Result(2).
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_charts_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "charts", input ExcelChartsType, output IntegerType; this input type is
            ' separate from the chart-objects type above.
            MyBase.New("charts", attributes, ExcelChartsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for ExcelChartsType; an ExcelChartObjectsType result is not accepted here.
            If accessor.prev.result.TypeId = ExcelChartsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Count is whatever the charts object reports at the moment this line runs.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_colorscalecriteria_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "colorscalecriteria", input ExcelColorScaleCriteriaType, output IntegerType.
            MyBase.New("colorscalecriteria", attributes, ExcelColorScaleCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelColorScaleCriteriaType.
            If accessor.prev.result.TypeId = ExcelColorScaleCriteriaType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' For a three-color scale whose criteria object reports 3, the result becomes
            ' IntegerType.Result(3).
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_colorstops_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "colorstops", input ExcelColorStopsType, output IntegerType.
            MyBase.New("colorstops", attributes, ExcelColorStopsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelColorStopsType.
            If accessor.prev.result.TypeId = ExcelColorStopsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' The number of color stops is read through late binding from Obj.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_comments_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "comments", input ExcelCommentsType, output IntegerType.
            MyBase.New("comments", attributes, ExcelCommentsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelCommentsType.
            If accessor.prev.result.TypeId = ExcelCommentsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' A sheet with no comments gives Count 0; the element still resolves, with
            ' IntegerType.Result(0).
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_connections_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "connections", input ExcelConnectionsType, output IntegerType.
            MyBase.New("connections", attributes, ExcelConnectionsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelConnectionsType.
            If accessor.prev.result.TypeId = ExcelConnectionsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Count is read from the connections object held in the previous result.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_cubefields_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "cubefields", input ExcelCubeFieldsType, output IntegerType.
            MyBase.New("cubefields", attributes, ExcelCubeFieldsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelCubeFieldsType.
            If accessor.prev.result.TypeId = ExcelCubeFieldsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' The cube fields count is wrapped below as an integer result without any conversion
            ' of its own.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customproperties_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "customproperties", input ExcelCustomPropertiesType, output IntegerType.
            MyBase.New("customproperties", attributes, ExcelCustomPropertiesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelCustomPropertiesType.
            If accessor.prev.result.TypeId = ExcelCustomPropertiesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' With two custom properties defined, Count is 2, and the stored result is
            ' IntegerType.Result(2).
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_customviews_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "customviews", input ExcelCustomViewsType, output IntegerType.
            MyBase.New("customviews", attributes, ExcelCustomViewsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelCustomViewsType.
            If accessor.prev.result.TypeId = ExcelCustomViewsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Count is read from the custom views object through late binding.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_datalabels_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "datalabels", input ExcelDataLabelsType, output IntegerType.
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelDataLabelsType.
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' A series with six data labels gives Count 6, which is stored below as
            ' IntegerType.Result(6).
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_dialogs_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "dialogs", input ExcelDialogsType, output IntegerType.
            MyBase.New("dialogs", attributes, ExcelDialogsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelDialogsType.
            If accessor.prev.result.TypeId = ExcelDialogsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' Count is read through late binding from the dialogs object in Obj.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_filter_count
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Name "filter", input ExcelFilterType, output IntegerType.
            MyBase.New("filter", attributes, ExcelFilterType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed ExcelFilterType.
            If accessor.prev.result.TypeId = ExcelFilterType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prevResult As Object = accessor.prev.result.Obj

            ' The Count member of the filter object is read here, in the same way as in every
            ' other action in this class.
            Dim result As Object = prevResult.Count

            accessor.result = IntegerType.Result(result)
            ' The element is marked resolved and the integer result is returned, following the
            ' same ending as the other count actions.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
