Imports cyrevan.script.common

Partial Public Class CreatorResolver
    Inherits AbstractExcelResolver

    Partial Public Class action_points_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' Accepts the access only when the value to its left is a points object. It reads
        ''' accessor.prev.result, so both prev and its result must be set, or this call throws a
        ''' NullReferenceException.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' The test is an exact match on TypeId, not a check for a family of related types, so
            ' any value whose id is not ExcelPointsType.Id is declined here, whatever COM object
            ' it wraps.
            If (accessor.prev.result.TypeId = ExcelPointsType.Id) Then

                ' Returning True is the only guard Execute gets, because Execute reads Obj and
                ' Creator without checking the type id again.
                Return True

            End If

            ' Every value other than points ends here, so a range value, for example, is declined
            ' before Execute could try a late-bound read on it.
            Return False

        End Function

        ''' <summary>
        ''' Execute does not repeat the type test and assumes CanHandle returned True for this
        ''' same accessor. Given any other object, the late-bound Creator read below can fail at
        ''' run time with a MissingMemberException or a COM error instead of a script-level
        ''' message.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Obj is the raw COM object behind the script value. It is typed Object, so the
            ' member read after it is bound only at run time.
            Dim obj As Object = accessor.prev.result.Obj

            ' Because obj is declared As Object, this line compiles only with Option Strict
            ' Off and is bound to the COM object at run time. In Excel automation, Creator
            ' returns the XlCreator code of the object's creating application as a 32-bit
            ' integer.
            Dim result As Object = obj.Creator

            ' Wraps the raw code as an XlCreator script value, matching the result type this
            ' action declares for itself.
            accessor.result = ExcelXlCreatorType.Result(result)
            ' Marks the access as handled; the value stored on the accessor is the same one
            ' returned below.
            accessor.resolved = True

            ' The caller receives the wrapped script value, not the raw code held in the local
            ' result, so the return value and accessor.result are the same object.
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Every action in this class follows one pattern: the constructor names the script type,
    ''' CanHandle accepts exactly that type, and Execute returns that object's Creator. The
    ''' collection types, such as publishobjects, are read the same way as single objects.
    ''' </summary>
    Public Class action_publishobject_creator
        Inherits ElementResolverAction

        ''' <summary>
        ''' The attributes argument goes to the base constructor unchanged, and no code in this
        ''' class reads it again after construction.
        ''' </summary>
        Public Sub New(attributes As ResolverActionAttributes)
            ' The first argument is the element name, the third is the input type that
            ' CanHandle tests, and the fourth is the type Execute produces. When changing any
            ' of them, keep the third in step with the CanHandle test and the fourth with the
            ' Result call in Execute.
            MyBase.New("publishobject", attributes, ExcelPublishObjectType.Id, ExcelXlCreatorType.Id)
        End Sub

        ''' <summary>
        ''' Example: a publishobjects collection value carries ExcelPublishObjectsType.Id, so this
        ''' comparison returns False for it, and only the publishobjects action below accepts it.
        ''' The singular and plural forms are separate ids and never match each other.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' The left side is read through two member accesses, so a Nothing prev or a Nothing
            ' result throws a NullReferenceException here instead of returning False.
            If (accessor.prev.result.TypeId = ExcelPublishObjectType.Id) Then

                Return True

            End If

            Return False

        End Function
        ''' <summary>
        ''' The steps run in a fixed order: read Obj, read Creator, wrap, set resolved, return. If
        ''' any step throws, none of the later steps run.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' If Obj is Nothing, the late-bound read throws before the accessor is touched, so
            ' accessor.result keeps whatever it held before and resolved is not set by this call.
            Dim result As Object = obj.Creator

            ' The wrapped value is stored before the flag is set. If the wrapping call throws, the
            ' resolved line is never reached, so a failed wrap does not leave the accessor marked
            ' as resolved.
            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    ''' <summary>
    ''' Creator is read from the collection object itself and its items are never enumerated, so the
    ''' number of items, including zero, plays no part in the result.
    ''' </summary>
    Public Class action_publishobjects_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The input id is the plural ExcelPublishObjectsType.Id. Keeping it distinct from the
            ' singular id above means each of the two CanHandle tests accepts a different script
            ' value.
            MyBase.New("publishobjects", attributes, ExcelPublishObjectsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' This comparison has to use the same id as the third constructor argument. If the
            ' constructor declares the plural type but this line tests a different id, the action
            ' advertises one input type and accepts another.
            If (accessor.prev.result.TypeId = ExcelPublishObjectsType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' Only the collection's own Creator is read here. No item of the collection is
            ' fetched, so no per-item COM call is made.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_querytable_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The element name "querytable" and the input id ExcelQueryTableType.Id describe the
            ' same single-object type. Change both together if the type this action serves ever
            ' changes.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Example: a querytables value reaching this action fails the comparison because
            ' ExcelQueryTablesType.Id differs from ExcelQueryTableType.Id, even though the two
            ' names share a stem. The plural action below handles that value instead.
            If (accessor.prev.result.TypeId = ExcelQueryTableType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The raw value is held in a local typed Object. Nothing checks it before wrapping, so
            ' whatever the COM call returns is passed straight to Result.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_querytables_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' This is the plural counterpart of querytable. It declares the same XlCreator result
            ' type, so the two actions produce values of one script type from different inputs.
            MyBase.New("querytables", attributes, ExcelQueryTablesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelQueryTablesType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The value is read from the collection object, not from any query table inside it, so
            ' an empty collection still gives a single value.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_range_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' A range value can span many cells, but Creator is read once from the whole Range COM
            ' object, so the result is one value and never one per cell.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only ExcelRangeType.Id passes this test. A ranges value, with its separate id, is
            ' declined here and accepted by the action that follows.
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            Dim result As Object = obj.Creator

            ' The wrapped value replaces any result already on the accessor for this access; the
            ' earlier value is not kept.
            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_ranges_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The input id is ExcelRangesType.Id, separate from ExcelRangeType.Id, so the element
            ' names "range" and "ranges" each pair with their own input type.
            MyBase.New("ranges", attributes, ExcelRangesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelRangesType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' Creator is read from the ranges object as a whole, with no loop over its members.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_recentfile_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The singular recentfile action declares an XlCreator result, the same as its plural
            ' counterpart below.
            MyBase.New("recentfile", attributes, ExcelRecentFileType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Example: a value with ExcelRecentFilesType.Id fails this test, and only a value
            ' tagged ExcelRecentFileType.Id is accepted.
            If (accessor.prev.result.TypeId = ExcelRecentFileType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The read goes through late binding, so the COM object is asked for Creator by name
            ' at run time, each time Execute runs.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_recentfiles_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The plural recentfiles input id is paired with the XlCreator result id, following
            ' the pairing used by most actions in this class.
            MyBase.New("recentfiles", attributes, ExcelRecentFilesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelRecentFilesType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The collection's own Creator is read and no recent-file entry is opened, so an empty
            ' list still produces a value.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_rectangulargradient_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The element name here has no plural form in this class, so this action is the only
            ' one whose input id is ExcelRectangularGradientType.Id.
            MyBase.New("rectangulargradient", attributes, ExcelRectangularGradientType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelRectangularGradientType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The gradient COM object is asked for Creator directly. No other property of the
            ' gradient is read, so its colours and stops play no part in the result.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_research_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The research element pairs ExcelResearchType.Id with the XlCreator result, like the
            ' range and query table actions.
            MyBase.New("research", attributes, ExcelResearchType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelResearchType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' As in every Execute here, the late-bound read means a type mismatch shows up only at
            ' run time, not when this code is compiled.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_routingslip_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' For routingslip, the input id and the CanHandle test below must stay the same id, as
            ' for every action declared in this class.
            MyBase.New("routingslip", attributes, ExcelRoutingSlipType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelRoutingSlipType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The raw value from Creator is not range-checked or converted before it is wrapped,
            ' so any value the COM object returns reaches the script result as it is.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_scenario_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The singular scenario action; the plural scenarios action that follows has its own
            ' separate input id.
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Example: a scenarios collection value carries ExcelScenariosType.Id and fails here,
            ' while a single scenario value passes.
            If (accessor.prev.result.TypeId = ExcelScenarioType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_scenarios_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' This action reads the collection's Creator, not any scenario's, so a worksheet with
            ' no scenarios still gives a single value.
            MyBase.New("scenarios", attributes, ExcelScenariosType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelScenariosType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The read is made on the collection COM object held in Obj. No scenario inside it is
            ' fetched.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_series_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Series, seriescollection and serieslines are three distinct input ids, so each of
            ' the three names is served by exactly one of the three actions declared here.
            MyBase.New("series", attributes, ExcelSeriesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only ExcelSeriesType.Id matches. A seriescollection or serieslines value fails this
            ' comparison even though all three names start the same way.
            If (accessor.prev.result.TypeId = ExcelSeriesType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_seriescollection_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Declares the collection form with an XlCreator result, the same as the single series
            ' action above.
            MyBase.New("seriescollection", attributes, ExcelSeriesCollectionType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelSeriesCollectionType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' Creator comes from the collection object, so the number of series it holds does not
            ' change the result.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_serieslines_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' serieslines is a separate type from series, with its own id, so neither action
            ' accepts the other's values.
            MyBase.New("serieslines", attributes, ExcelSeriesLinesType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelSeriesLinesType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The lines object is asked for Creator directly, without going through the series
            ' that owns it.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_serverviewableitems_creator
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The plural serverviewableitems name pairs with its own plural type id and the
            ' XlCreator result.
            MyBase.New("serverviewableitems", attributes, ExcelServerViewableItemsType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            If (accessor.prev.result.TypeId = ExcelServerViewableItemsType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The collection's own Creator is read and no item in it is opened, so an empty
            ' collection still yields a value.
            Dim result As Object = obj.Creator

            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function
    End Class

    Public Class action_shadowformat_creator
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Unlike most actions in this class, this one declares IntegerType as its result.
            ' Scripts therefore receive Creator as a plain integer rather than an XlCreator
            ' value, and the Result call in Execute uses IntegerType to match.
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' CanHandle matches only on the input id, so its True or False does not depend on the
            ' integer result type declared above.
            If (accessor.prev.result.TypeId = ExcelShadowFormatType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The COM read is the same one the XlCreator actions make; only the wrapper applied on
            ' the next statement differs.
            Dim result As Object = obj.Creator

            ' Keep this IntegerType while the constructor declares IntegerType.Id. Changing
            ' one without the other makes the declared result type disagree with the value
            ' actually stored and returned.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True

            ' Callers receive an integer-typed script value here, so code that compares this
            ' result with an XlCreator value from another action is comparing two different script
            ' types.
            Return accessor.result

        End Function

    End Class

    Public Class action_shape_creator
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Shape returns an XlCreator value, like most actions here, while the shadowformat
            ' and node actions around it return an integer. Both kinds read the same Creator
            ' property; only the script type wrapped around it differs.
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelXlCreatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Example: a shapenode or shapenodes value fails this comparison because each has its
            ' own id, so shape values and node values never reach the same Execute.
            If (accessor.prev.result.TypeId = ExcelShapeType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            Dim result As Object = obj.Creator

            ' This action uses ExcelXlCreatorType.Result to match the ExcelXlCreatorType.Id
            ' declared in its constructor, unlike the integer wrapping used by the node actions
            ' below.
            accessor.result = ExcelXlCreatorType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    Public Class action_shapenode_creator
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Declares an integer result, like shadowformat, so the wrapper in Execute must be
            ' IntegerType as well.
            MyBase.New("shapenode", attributes, ExcelShapeNodeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only ExcelShapeNodeType.Id passes. A shapenodes collection value carries
            ' ExcelShapeNodesType.Id and is handled by the next action.
            If (accessor.prev.result.TypeId = ExcelShapeNodeType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' The node's own Creator is read. The shape that owns the node is not consulted.
            Dim result As Object = obj.Creator

            ' Same integer wrapping as shadowformat; keep it in step with the result type
            ' declared in the constructor.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    Public Class action_shapenodes_creator
        Inherits ElementResolverAction


        Public Sub New(attributes As ResolverActionAttributes)
            ' Also declares an integer result, like shadowformat and shapenode, so the wrapper
            ' in Execute must be IntegerType as well.
            MyBase.New("shapenodes", attributes, ExcelShapeNodesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only ExcelShapeNodesType.Id passes this test, so a single shapenode value is
            ' declined here.
            If (accessor.prev.result.TypeId = ExcelShapeNodesType.Id) Then

                Return True

            End If

            Return False

        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            Dim obj As Object = accessor.prev.result.Obj

            ' Creator is read from the collection object, not from any node in it, so a shape with
            ' no nodes still gives a single value.
            Dim result As Object = obj.Creator

            ' Same integer wrapping as shadowformat; keep it in step with the result type
            ' declared in the constructor.
            accessor.result = IntegerType.Result(result)
            accessor.resolved = True

            ' As in every action here, the value returned is the one stored on the accessor, so
            ' the return value and accessor.result agree once this call has finished.
            Return accessor.result

        End Function

    End Class
End Class
