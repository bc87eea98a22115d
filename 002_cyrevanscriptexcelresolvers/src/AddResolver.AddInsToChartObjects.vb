' Implements the "Add" script operation, which calls a collection's own Add method and hands back
' the new member. AddResolver advertises a comma-separated list of collection type ids it accepts
' and result type ids it can produce. Each nested action pairs one collection type with one result
' type. It accepts a step only when the previous step's result carries that collection type id.
' Its Execute reads the previous result's underlying object, passes the parsed accessor parameters
' to a late-bound Add call, and wraps the returned object with the paired result type so the next
' step in the chain can match on it.
Imports UIAOffice.Excel

Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils

Partial Public Class AddResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Script-facing name of the operation; ImageKeys below uses the same word in lower case.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Add"
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt on every Get by joining type ids with commas and no spaces. Each nested action's
    ''' CanHandle tests the previous result against exactly one of these ids.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAddInsType.Id + "," + _
                ExcelAllowEditRangesType.Id + "," + _
                ExcelCalculatedFieldsType.Id + "," + _
                ExcelCalculatedItemsType.Id + "," + _
                ExcelCalculatedMembersType.Id + "," + _
                ExcelChartObjectsType.Id + "," + _
                ExcelChartsType.Id + "," + _
                ExcelColorStopsType.Id + "," + _
                ExcelConnectionsType.Id + "," + _
                ExcelCustomPropertiesType.Id + "," + _
                ExcelCustomViewsType.Id + "," + _
                ExcelFormatConditionsType.Id + "," + _
                ExcelHPageBreaksType.Id + "," + _
                ExcelHyperlinksType.Id + "," + _
                ExcelListColumnsType.Id + "," + _
                ExcelListObjectsType.Id + "," + _
                ExcelListRowsType.Id + "," + _
                ExcelNamesType.Id + "," + _
                ExcelOLEObjectsType.Id + "," + _
                ExcelParametersType.Id + "," + _
                ExcelPhoneticsType.Id + "," + _
                ExcelPivotFiltersType.Id + "," + _
                ExcelPivotFormulasType.Id + "," + _
                ExcelPivotItemsType.Id + "," + _
                ExcelPivotTablesType.Id + "," + _
                ExcelPublishObjectsType.Id + "," + _
                ExcelQueryTablesType.Id + "," + _
                ExcelRecentFilesType.Id + "," + _
                ExcelScenariosType.Id + "," + _
                ExcelSeriesCollectionType.Id + "," + _
                ExcelServerViewableItemsType.Id + "," + _
                ExcelSheetsType.Id + "," + _
                ExcelSmartTagsType.Id + "," + _
                ExcelSortFieldsType.Id + "," + _
                ExcelStylesType.Id + "," + _
                ExcelTableStylesType.Id + "," + _
                ExcelTrendlinesType.Id + "," + _
                ExcelUserAccessListType.Id + "," + _
                ExcelValidationType.Id + "," + _
                ExcelVPageBreaksType.Id + "," + _
                ExcelWatchesType.Id + "," + _
                ExcelWorkbooksType.Id + "," + _
                ExcelWorksheetsType.Id + "," + _
                ExcelXmlMapsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Not paired position by position with SubjectTypeIds. The actual subject-to-result pairing is
    ''' fixed in each action's constructor, for example ExcelCalculatedFieldsType to
    ''' ExcelPivotFieldType. It also contains the generic ObjectType.Id next to the specific types.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelAddInType.Id + "," + _
            ExcelAllowEditRangeType.Id + "," + _
            ExcelPivotFieldType.Id + "," + _
            ExcelPivotItemType.Id + "," + _
            ExcelCalculatedMemberType.Id + "," + _
            ExcelChartObjectType.Id + "," + _
            ExcelChartType.Id + "," + _
            ExcelColorStopType.Id + "," + _
            ExcelWorkbookConnectionType.Id + "," + _
            ExcelCustomPropertyType.Id + "," + _
            ExcelCustomViewType.Id + "," + _
            ObjectType.Id + "," + _
            ExcelHPageBreakType.Id + "," + _
            ExcelListColumnType.Id + "," + _
            ExcelListObjectType.Id + "," + _
            ExcelListRowType.Id + "," + _
            ExcelNameType.Id + "," + _
            ExcelOLEObjectType.Id + "," + _
            ExcelParameterType.Id + "," + _
            ExcelPivotFilterType.Id + "," + _
            ExcelPivotFormulaType.Id + "," + _
            ExcelPivotTableType.Id + "," + _
            ExcelPublishObjectType.Id + "," + _
            ExcelQueryTableType.Id + "," + _
            ExcelRecentFileType.Id + "," + _
            ExcelScenarioType.Id + "," + _
            ExcelSeriesType.Id + "," + _
            ExcelSmartTagType.Id + "," + _
            ExcelSortFieldType.Id + "," + _
            ExcelStyleType.Id + "," + _
            ExcelTableStyleType.Id + "," + _
            ExcelTrendlineType.Id + "," + _
            ExcelUserAccessType.Id + "," + _
            ExcelVPageBreakType.Id + "," + _
            ExcelWatchType.Id + "," + _
            ExcelWorkbookType.Id + "," + _
            ExcelXmlMapType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared and Shadows, so AddResolver.Id yields "excel.add" without an instance and hides any
    ''' Id on the base class. TypeId returns this same value, so static and instance lookups agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.add"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "add"
        End Get
    End Property

    ''' <summary>
    ''' Handles Add on an ExcelAddInsType collection and produces an ExcelAddInType result. It takes
    ''' the file name and, optionally, whether the add-in is permanent.
    ''' </summary>
    Public Class action_addins_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the action key, the attributes, then the subject type id and the result type
            ' id. The same argument order is used by every action in this class.
            MyBase.New("addins", attributes, ExcelAddInsType.Id, ExcelAddInType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only on the type id stamped on the previous result by an earlier Result
            ' wrapper. The underlying object itself is not inspected.
            If accessor.prev.result.TypeId = ExcelAddInsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Dispatches on parameter count. With one parameter, only the file name goes to Add.
            ' With two, the second is passed as the permanence flag. With any other count, no Add
            ' is called, resolved is left as it was, and whatever accessor.result already held is
            ' returned.
            If accessor.Has1Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pFileName As Object = ParseAccessorParam(accessor.param1)
                ' co is declared As Object, so Add is late-bound and its overload is chosen at run
                ' time from the number of arguments given. Each raw parameter is first converted
                ' by ParseAccessorParam.
                Dim Add = co.Add(pFileName)
                ' Wrapping with ExcelAddInType sets the type id that the next step's CanHandle
                ' compares. Setting resolved marks this step as done.
                accessor.result = ExcelAddInType.Result(Add)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pFileName As Object = ParseAccessorParam(accessor.param1)
                Dim pIsPermanent As Object = ParseAccessorParam(accessor.param2)
                Dim Add = co.Add(pFileName, pIsPermanent)
                accessor.result = ExcelAddInType.Result(Add)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles Add on an ExcelAllowEditRangesType collection and produces an
    ''' ExcelAllowEditRangeType result. At least a title and a range are required.
    ''' </summary>
    Public Class action_alloweditranges_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("alloweditranges", attributes, ExcelAllowEditRangesType.Id, ExcelAllowEditRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAllowEditRangesType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Two parameters give Add(title, range); three add a password as the third argument.
            ' With fewer than two or more than three, nothing is added and the existing
            ' accessor.result is returned unchanged.
            If accessor.Has2Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pTitle As Object = ParseAccessorParam(accessor.param1)
                Dim pRange As Object = ParseAccessorParam(accessor.param2)
                Dim Add = co.Add(pTitle, pRange)
                accessor.result = ExcelAllowEditRangeType.Result(Add)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pTitle As Object = ParseAccessorParam(accessor.param1)
                Dim pRange As Object = ParseAccessorParam(accessor.param2)
                Dim pPassword As Object = ParseAccessorParam(accessor.param3)
                Dim Add = co.Add(pTitle, pRange, pPassword)
                accessor.result = ExcelAllowEditRangeType.Result(Add)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles Add on a calculated-fields collection. The returned object is tagged as
    ''' ExcelPivotFieldType rather than a calculated-field type, so later steps must match on the
    ''' pivot field id.
    ''' </summary>
    Public Class action_calculatedfields_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedfields", attributes, ExcelCalculatedFieldsType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedFieldsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Two parameters give Add(name, formula); a third is passed as the solve order. Other
            ' counts fall through and return accessor.result untouched.
            If accessor.Has2Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pName As Object = ParseAccessorParam(accessor.param1)
                Dim pFormula As Object = ParseAccessorParam(accessor.param2)
                Dim Add = co.Add(pName, pFormula)
                accessor.result = ExcelPivotFieldType.Result(Add)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pName As Object = ParseAccessorParam(accessor.param1)
                Dim pFormula As Object = ParseAccessorParam(accessor.param2)
                Dim pSolveOrder As Object = ParseAccessorParam(accessor.param3)
                Dim Add = co.Add(pName, pFormula, pSolveOrder)
                accessor.result = ExcelPivotFieldType.Result(Add)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same shape as the calculated-fields action, but for calculated items. The returned object is
    ''' tagged as ExcelPivotItemType.
    ''' </summary>
    Public Class action_calculateditems_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculateditems", attributes, ExcelCalculatedItemsType.Id, ExcelPivotItemType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedItemsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Name and formula are required, and the optional third parameter is passed as the
            ' solve order. For example, three parameters reach the second branch and call
            ' Add(name, formula, solveOrder).
            If accessor.Has2Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pName As Object = ParseAccessorParam(accessor.param1)
                Dim pFormula As Object = ParseAccessorParam(accessor.param2)
                Dim Add = co.Add(pName, pFormula)
                accessor.result = ExcelPivotItemType.Result(Add)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pName As Object = ParseAccessorParam(accessor.param1)
                Dim pFormula As Object = ParseAccessorParam(accessor.param2)
                Dim pSolveOrder As Object = ParseAccessorParam(accessor.param3)
                Dim Add = co.Add(pName, pFormula, pSolveOrder)
                accessor.result = ExcelPivotItemType.Result(Add)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Adds a calculated member. It takes two to four arguments: name, formula, solve order and
    ''' type.
    ''' </summary>
    Public Class action_calculatedmembers_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedmembers", attributes, ExcelCalculatedMembersType.Id, ExcelCalculatedMemberType.Id)
        End Sub

        ''' <summary>
        ''' Only a previous result tagged ExcelCalculatedMembersType qualifies, even though the
        ''' constructor already names that type as the subject.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCalculatedMembersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Each branch repeats the earlier parsing and adds one more argument, so exactly one
            ' branch runs for a given count. For example, with four parameters the first two
            ' checks fail and the third branch calls Add(name, formula, solveOrder, type). With
            ' five or more, nothing is called.
            If accessor.Has2Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pName As Object = ParseAccessorParam(accessor.param1)
                Dim pFormula As Object = ParseAccessorParam(accessor.param2)
                Dim Add = co.Add(pName, pFormula)
                accessor.result = ExcelCalculatedMemberType.Result(Add)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pName As Object = ParseAccessorParam(accessor.param1)
                Dim pFormula As Object = ParseAccessorParam(accessor.param2)
                Dim pSolveOrder As Object = ParseAccessorParam(accessor.param3)
                Dim Add = co.Add(pName, pFormula, pSolveOrder)
                accessor.result = ExcelCalculatedMemberType.Result(Add)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim co As Object = accessor.prev.result.Obj
                Dim pName As Object = ParseAccessorParam(accessor.param1)
                Dim pFormula As Object = ParseAccessorParam(accessor.param2)
                Dim pSolveOrder As Object = ParseAccessorParam(accessor.param3)
                Dim pType As Object = ParseAccessorParam(accessor.param4)
                Dim Add = co.Add(pName, pFormula, pSolveOrder, pType)
                accessor.result = ExcelCalculatedMemberType.Result(Add)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Handles Add on an ExcelChartObjectsType collection and produces an ExcelChartObjectType
    ''' result from four position and size values.
    ''' </summary>
    Public Class action_chartobjects_add
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, ExcelChartObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Unlike the other actions, this one has no parameter-count check. It always reads param1
        ''' through param4 and always sets resolved to True once Add returns.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim co As Object = accessor.prev.result.Obj
            Dim pLeft As Object = ParseAccessorParam(accessor.param1)
            Dim pTop As Object = ParseAccessorParam(accessor.param2)
            Dim pWidth As Object = ParseAccessorParam(accessor.param3)
            Dim pHeight As Object = ParseAccessorParam(accessor.param4)
            ' Arguments go in the order left, top, width, height, matching the order in which the
            ' parameters were read. For example, parameters 10, 20, 300, 200 place a 300 by 200
            ' chart object whose left edge is at 10 and top edge at 20.
            Dim Add = co.Add(pLeft, pTop, pWidth, pHeight)
            accessor.result = ExcelChartObjectType.Result(Add)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
