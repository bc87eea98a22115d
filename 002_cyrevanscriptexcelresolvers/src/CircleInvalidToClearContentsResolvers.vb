' Defines eight script resolvers, each exported through System.ComponentModel.Composition as an
' IElementResolver. Each one lets a script step apply a single Excel member to the value produced
' by the previous step. Each resolver builds its nested action objects in InitializeMetadata and
' adds them to _actions. An action's CanHandle accepts a step only when the previous result's
' TypeId equals the subject type the action was built for. Its Execute then reads that result's
' Obj, invokes the member, wraps the outcome in a typed result, stores it on the accessor and
' marks the accessor resolved. The read-only properties publish the resolver's name, subject and
' result type ids, Id and image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

'-------------------------------------------------------------------------------------

<Export(GetType(IElementResolver))>
Public Class CircleInvalidResolver : Inherits AbstractExcelResolver


    ''' <summary>
    ''' Handles CircleInvalid for a worksheet subject; the step produces no usable value and acts
    ''' only through the call on the sheet object.
    ''' </summary>
    Public Class action_worksheet_circleinvalid : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor takes a label, the caller's attributes, the subject type id
            ' this action matches and the result type id it produces; the result id here agrees
            ' with the resolver's ResultTypeIds.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Only the type id of the previous step's result is compared; its Obj is not inspected
            ' here, so any result tagged with the worksheet id is accepted.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            ' Execute relies on CanHandle having already confirmed the subject's type id, since
            ' nothing here checks it again before the member is invoked.
            Dim obj_0 = accessor.prev.result.Obj
            ' An exception from this call leaves Execute before accessor.result or
            ' accessor.resolved is assigned, so a failed call leaves both as they were.
            obj_0.CircleInvalid()

            ' Any return value of the call is ignored; the step reports an empty result so its
            ' type matches the EmptyType id declared in the constructor.
            accessor.result = EmptyType.Result()
            ' Both values are written to the accessor that was passed in, so the caller can read
            ' this step's outcome from the accessor as well as from the return value.
            accessor.resolved = True

            ' The returned object is the same result just stored on the accessor.
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' With one registered action, this resolver accepts only worksheet-typed subjects; any
        ' other previous type makes CanHandle return False.
        Dim action_0 = New action_worksheet_circleinvalid(ResolverActionAttributes.none)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get 
            ' Name equals the member that Execute invokes on the subject.
            Return "CircleInvalid"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get 
            ' The single subject id here is the same one CanHandle tests.
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Matches the result type id passed to the action's constructor.
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can read this resolver's id without an instance; TypeId returns the
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.circleinvalid"
        End Get
    End Property      

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' The image key equals the Id with its "excel." prefix removed, e.g.
            ' "excel.circleinvalid" gives "circleinvalid".
            Return "circleinvalid"
        End Get
    End Property
End Class

'-------------------------------------------------------------------------------------

<Export(GetType(IElementResolver))>
Public Class CircularReferenceResolver : Inherits AbstractExcelCollectionResolver


    ''' <summary>
    ''' Reads the worksheet's CircularReference and hands it on typed as an Excel range; its owner,
    ''' unlike the other resolvers here, inherits AbstractExcelCollectionResolver.
    ''' </summary>
    Public Class action_worksheet_circularreference : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id is the range type, not EmptyType, because this step yields a value a
            ' later step can act on.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The same worksheet test as CircleInvalid, so both resolvers accept the same kind of
            ' subject.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' The member is read with no arguments, and whatever it yields goes straight into the
            ' range wrapper with no check for Nothing.
            Dim result = obj_0.CircularReference

            ' The range wrapper is what a following step checks; for example,
            ' ClearCommentsResolver's range action tests for ExcelRangeType.Id, so it can act on
            ' this result.
            accessor.result = ExcelRangeType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so the collection-style base still exposes just the
        ' worksheet case.
        Dim action_0 = New action_worksheet_circularreference(ResolverActionAttributes.none)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get 
            Return "CircularReference"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get 
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Declared range result id, matching the wrapper used in Execute.
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.circularreference"
        End Get
    End Property      

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Key follows the same pattern: Id "excel.circularreference" minus the prefix.
            Return "circularreference"
        End Get
    End Property
End Class

'-------------------------------------------------------------------------------------

<Export(GetType(IElementResolver))>
Public Class CleanResolver : Inherits AbstractExcelResolver


    ''' <summary>
    ''' Applies the worksheet-function Clean to one argument and returns its output typed as a
    ''' string.
    ''' </summary>
    Public Class action_worksheetfunction_clean : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is a worksheet-function object rather than a sheet or range, and the
            ' result is a string.
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result tagged with the worksheet-function id; a worksheet or
            ' range subject is refused.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' Only accessor.param1 is read, and it is converted through
            ' ScriptUtils.ParseAccessorParam before the call; this matches the single parameter
            ' declared in InitializeMetadata.
            Dim Arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Clean's return value is kept, unlike the void-style actions in this file, and
            ' becomes this step's result.
            Dim result = obj_0.Clean(Arg1)

            ' Wrapped as a string result so the step's type agrees with StringType.Id from the
            ' constructor.
            accessor.result = StringType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action_0 = New action_worksheetfunction_clean(ResolverActionAttributes.none)
        ' Declares one parameter named Arg1 with the string type id; Execute reads it by position
        ' through param1, not by this name.
        action_0.Add(New ElementResolverParameter("Arg1", StringType.Id, False))
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get 
            Return "Clean"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get 
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' String result id, as the only action produces a string.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clean"
        End Get
    End Property      

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clean"
        End Get
    End Property
End Class

'-------------------------------------------------------------------------------------

<Export(GetType(IElementResolver))>
Public Class ClearAllFiltersResolver : Inherits AbstractExcelResolver


    ''' <summary>
    ''' Pivot-field half of ClearAllFilters; the next class handles pivot tables, and both call the
    ''' same member and yield an empty result.
    ''' </summary>
    Public Class action_pivotfield_clearallfilters : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The two actions test different type ids, so at most one accepts a given previous
            ' result; for a pivot-table result this test fails and the pivot-table action's test
            ' succeeds.
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' The member is called with no arguments and any return value is dropped.
            obj_0.ClearAllFilters()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Pivot-table half of ClearAllFilters, identical to the pivot-field action except for its
    ''' label and subject id.
    ''' </summary>
    Public Class action_pivottable_clearallfilters : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only results tagged with the pivot-table id.
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' Same call as the pivot-field action; only the accepted subject type differs.
            obj_0.ClearAllFilters()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Both actions are registered so either subject type works; because their type tests never
        ' overlap, the order of these adds does not change which one accepts a step.
        Dim action_0 = New action_pivotfield_clearallfilters(ResolverActionAttributes.none)
        _actions.Add(action_0)
        Dim action_1 = New action_pivottable_clearallfilters(ResolverActionAttributes.none)
        _actions.Add(action_1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get 
            Return "ClearAllFilters"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get 
            ' Multiple subject ids are joined by a single comma with no spaces, one entry per
            ' registered action: the pivot-field id, then the pivot-table id.
            Return ExcelPivotFieldType.Id & "," & ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' One empty result id covers both actions, since each returns EmptyType.Result().
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearallfilters"
        End Get
    End Property      

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clearallfilters"
        End Get
    End Property
End Class

'-------------------------------------------------------------------------------------

<Export(GetType(IElementResolver))>
Public Class ClearArrowsResolver : Inherits AbstractExcelResolver


    ''' <summary>
    ''' Handles ClearArrows on a worksheet subject and, like CircleInvalid, yields an empty result.
    ''' </summary>
    Public Class action_worksheet_cleararrows : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Same worksheet test as the other sheet-level resolvers here.
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' Called without arguments; any return value is discarded.
            obj_0.ClearArrows()

            ' The empty result keeps the step's type equal to the declared EmptyType id.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Single worksheet action; no parameters are declared because Execute passes none.
        Dim action_0 = New action_worksheet_cleararrows(ResolverActionAttributes.none)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get 
            Return "ClearArrows"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get 
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.cleararrows"
        End Get
    End Property      

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Key is the Id "excel.cleararrows" without its prefix.
            Return "cleararrows"
        End Get
    End Property
End Class

'-------------------------------------------------------------------------------------

<Export(GetType(IElementResolver))>
Public Class ClearCirclesResolver : Inherits AbstractExcelResolver


    ''' <summary>
    ''' Handles ClearCircles on a worksheet subject, with the same shape as ClearArrows and an empty
    ''' result.
    ''' </summary>
    Public Class action_worksheet_clearcircles : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' Any return value from ClearCircles is not kept.
            obj_0.ClearCircles()

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Only the worksheet action is registered, so a range subject is not handled by this
        ' resolver.
        Dim action_0 = New action_worksheet_clearcircles(ResolverActionAttributes.none)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get 
            Return "ClearCircles"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get 
            Return ExcelWorksheetType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearcircles"
        End Get
    End Property      

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clearcircles"
        End Get
    End Property
End Class

'-------------------------------------------------------------------------------------

<Export(GetType(IElementResolver))>
Public Class ClearCommentsResolver : Inherits AbstractExcelResolver


    ''' <summary>
    ''' Handles ClearComments on a range subject; a range produced by CircularReferenceResolver
    ''' satisfies this action's type test.
    ''' </summary>
    Public Class action_range_clearcomments : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only results tagged with the range id; a worksheet subject is refused.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' Called without arguments, and any return value is discarded.
            obj_0.ClearComments()

            ' Reports an empty result, matching the EmptyType id in the constructor.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' One range action, so SubjectTypeIds below lists the range id alone.
        Dim action_0 = New action_range_clearcomments(ResolverActionAttributes.none)
        _actions.Add(action_0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get 
            Return "ClearComments"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get 
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearcomments"
        End Get
    End Property      

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "clearcomments"
        End Get
    End Property
End Class

'-------------------------------------------------------------------------------------

<Export(GetType(IElementResolver))>
Public Class ClearContentsResolver : Inherits AbstractExcelResolver


    ''' <summary>
    ''' Chart-area half of ClearContents; unlike the other clear resolvers, it keeps the call's
    ''' return value and returns it as a generic object.
    ''' </summary>
    Public Class action_chartarea_clearcontents : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ObjectType is declared as the result because the returned value is passed on without
            ' a more specific type.
            MyBase.New("chartarea", attributes, ExcelChartAreaType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only results tagged with the chart-area id.
            If accessor.prev.result.TypeId = ExcelChartAreaType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' Written without parentheses, this still invokes ClearContents in Visual Basic; its
            ' return value, whatever its type, is captured for the result.
            Dim result = obj_0.ClearContents

            ' Wrapped with ObjectType rather than EmptyType, so a later step sees the object type
            ' id.
            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Range half of ClearContents, identical to the chart-area action apart from its label and
    ''' subject id.
    ''' </summary>
    Public Class action_range_clearcontents : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean
            ' The range test does not overlap the chart-area test, so at most one of the two
            ' actions accepts a given previous result.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim obj_0 = accessor.prev.result.Obj
            ' Same call and capture as the chart-area action.
            Dim result = obj_0.ClearContents

            accessor.result = ObjectType.Result(result)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Both actions are registered, giving the two subject ids listed by SubjectTypeIds in the
        ' same order.
        Dim action_0 = New action_chartarea_clearcontents(ResolverActionAttributes.none)
        _actions.Add(action_0)
        Dim action_1 = New action_range_clearcontents(ResolverActionAttributes.none)
        _actions.Add(action_1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get 
            Return "ClearContents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get 
            ' Comma-joined with no spaces: the chart-area id first, then the range id.
            Return ExcelChartAreaType.Id & "," & ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' A single object result id serves both actions, since each wraps its value with
            ' ObjectType.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.clearcontents"
        End Get
    End Property      

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            ' Key is the Id "excel.clearcontents" without its prefix, the same pattern as every
            ' resolver here.
            Return "clearcontents"
        End Get
    End Property
End Class

'-------------------------------------------------------------------------------------
