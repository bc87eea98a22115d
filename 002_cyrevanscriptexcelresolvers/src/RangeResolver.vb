' Lets scripts read the Range member of Excel objects such as worksheets, the application, list
' objects, hyperlinks and shape collections, and returns the result as a typed range or
' shape-range element. InitializeMetadata fills the inherited _actions list with one nested action
' per subject type, and the subject ids match the thirteen actions registered there. When a script
' step is resolved, an action's CanHandle checks the type id of the previous step's result, and
' its Execute reads Range on that result's underlying object through late binding. Execute wraps
' what it gets, stores it in accessor.result and sets accessor.resolved. Every action reads
' accessor.prev.result, so the previous step must already be resolved before any of them runs.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The export attribute makes this class discoverable through composition as an IElementResolver,
''' so it is found by the container rather than created directly in the shown code.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class RangeResolver
    Inherits AbstractExcelCollectionResolver
    ''' <summary>
    ''' Registers the actions in the same order as the ids in SubjectTypeIds. Only application,
    ''' groupshapes, range, shapes and worksheet declare parameters, and their names match the
    ''' arguments their Execute passes to Range.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Takes no parameters because its Execute either reads Range or assigns a quoted string to
        ' it, and never indexes.
        Me._actions.Add(New action_alloweditrange_range(ResolverActionAttributes.None))
        ' Cell1 and Cell2 are declared so Execute can call Range with one argument (Cell1) or two
        ' (Cell1, Cell2).
        Dim action_application As New action_application_range(ResolverActionAttributes.None)
        action_application.Add(New ElementResolverParameter("Cell1", ObjectType.Id, False))
        action_application.Add(New ElementResolverParameter("Cell2", ObjectType.Id, False))
        Me._actions.Add(action_application)
        Me._actions.Add(New action_autofilter_range(ResolverActionAttributes.None))
        ' Declares a single Index parameter because this action's Execute always passes one
        ' argument to Range and wraps the result as a shape range rather than a cell range.
        Dim action_groupshapes As New action_groupshapes_range(ResolverActionAttributes.None)
        action_groupshapes.Add(New ElementResolverParameter("Index", ObjectType.Id, False))
        Me._actions.Add(action_groupshapes)
        Me._actions.Add(New action_hyperlink_range(ResolverActionAttributes.None))
        Me._actions.Add(New action_listcolumn_range(ResolverActionAttributes.None))
        Me._actions.Add(New action_listobject_range(ResolverActionAttributes.None))
        Me._actions.Add(New action_listrow_range(ResolverActionAttributes.None))
        Me._actions.Add(New action_pivotcell_range(ResolverActionAttributes.None))
        ' Starting from a range, Range(Cell1[, Cell2]) resolves to another range, so subject and
        ' result ids are the same here.
        Dim action_range As New action_range_range(ResolverActionAttributes.None)
        action_range.Add(New ElementResolverParameter("Cell1", ObjectType.Id, False))
        action_range.Add(New ElementResolverParameter("Cell2", ObjectType.Id, False))
        Me._actions.Add(action_range)
        Dim action_shapes As New action_shapes_range(ResolverActionAttributes.None)
        action_shapes.Add(New ElementResolverParameter("Index", ObjectType.Id, False))
        Me._actions.Add(action_shapes)
        Me._actions.Add(New action_smarttag_range(ResolverActionAttributes.None))

        ' Uses the same Cell1/Cell2 pair as the application and range actions, and its Execute
        ' follows the same one-or-two-argument branching.
        Dim action_worksheet As New action_worksheet_range(ResolverActionAttributes.None)
        action_worksheet.Add(New ElementResolverParameter("Cell1", ObjectType.Id, False))
        action_worksheet.Add(New ElementResolverParameter("Cell2", ObjectType.Id, False))
        Me._actions.Add(action_worksheet)

    End Sub

    ''' <summary>
    ''' Script-visible member name that this resolver answers to.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Range"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the thirteen element type ids this resolver accepts as the left-hand
    ''' side of Range, one per registered action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelAllowEditRangeType.Id & "," & ExcelApplicationType.Id & "," & ExcelAutoFilterType.Id & "," & ExcelGroupShapesType.Id & "," & ExcelHyperlinkType.Id & "," & ExcelListColumnType.Id & "," & ExcelListObjectType.Id & "," & ExcelListRowType.Id & "," & ExcelPivotCellType.Id & "," & ExcelRangeType.Id & "," & ExcelShapesType.Id & "," & ExcelSmartTagType.Id & "," & ExcelWorksheetType.Id
        End Get
    End Property
    ''' <summary>
    ''' Only two result kinds are possible: groupshapes and shapes produce shape ranges, and every
    ''' other action produces a cell range.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelRangeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can refer to the resolver's id without an instance; TypeId returns the
    ''' same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.range"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    ''' <summary>
    ''' Key used to pick this resolver's image.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "range"
        End Get
    End Property

    ''' <summary>
    ''' Resolves Range on an allow-edit-range element. It is the only action here that also supports
    ''' assignment.
    ''' </summary>
    Public Class action_alloweditrange_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments are the member name, the attributes, the subject type id and the
            ' result type id. The result id matches the wrapper used in Execute.
            MyBase.New("alloweditrange", attributes, ExcelAllowEditRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Chooses this action purely by the previous result's type id, so each of the thirteen
            ' actions claims exactly one subject type.
            If accessor.prev.result.TypeId = ExcelAllowEditRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Setting path: the script value is unquoted and assigned to the Range property, and
            ' the chain keeps the original allow-edit-range element as its result rather than a
            ' range.
            If accessor.isSettingValue Then
                ' For example, a script value of "A1:B2" in double quotes becomes A1:B2 before
                ' assignment. AnyVal is taken as the raw value.
                Dim value As String = script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim s1 As Object = accessor.prev.result.Obj
                ' Late-bound assignment: the member is looked up at run time, so an object without
                ' a settable Range throws there rather than at compile time.
                s1.Range = value
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Getting path: reads Range and wraps it as a range element so later steps can
                ' resolve members on it.
                Dim s1 As Object = accessor.prev.result.Obj
                Dim s2 As Object = s1.Range
                accessor.result = ExcelRangeType.Result(s2)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Resolves Application.Range with one or two cell arguments.
    ''' </summary>
    Public Class action_application_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' With one parameter, Range(Cell1) is called. With two, Range(Cell1, Cell2). With
            ' neither, both branches are skipped: resolved is left as it was and whatever
            ' accessor.result already holds is returned.
            If accessor.Has1Params Then
                Dim o1 As Object = accessor.prev.result.Obj
                ' ParseAccessorParam turns the raw script argument into the object passed to the
                ' late-bound Range call, for example an address string.
                Dim param_Cell1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim s1 As Object = o1.Range(param_Cell1)
                accessor.result = ExcelRangeType.Result(s1)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim o1 As Object = accessor.prev.result.Obj
                Dim param_Cell1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Cell2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim s1 As Object = o1.Range(param_Cell1, param_Cell2)
                accessor.result = ExcelRangeType.Result(s1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Parameterless actions from here through listrow, plus pivotcell and smarttag, share one
    ''' shape: read Range on the previous object and wrap it as a range element.
    ''' </summary>
    Public Class action_autofilter_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("autofilter", attributes, ExcelAutoFilterType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAutoFilterType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The previous result's Obj holds the live underlying object, and Range is resolved on
            ' it at run time.
            Dim o1 As Object = accessor.prev.result.Obj
            Dim s1 As Object = o1.Range
            accessor.result = ExcelRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Returns a shape range, not a cell range, so the result is wrapped with ExcelShapeRangeType
    ''' to match the result id given to the base constructor.
    ''' </summary>
    Public Class action_groupshapes_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("groupshapes", attributes, ExcelGroupShapesType.Id, ExcelShapeRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelGroupShapesType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o1 As Object = accessor.prev.result.Obj
            ' param1 is read without checking Has1Params, so this action expects the script to
            ' always supply an index.
            Dim param_Index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim s1 As Object = o1.Range(param_Index)
            accessor.result = ExcelShapeRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Wraps the hyperlink's Range as a range element. No arguments are read, so any given to the
    ''' step are ignored.
    ''' </summary>
    Public Class action_hyperlink_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelHyperlinkType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o1 As Object = accessor.prev.result.Obj
            Dim s1 As Object = o1.Range
            accessor.result = ExcelRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same read-and-wrap pattern, for a list column.
    ''' </summary>
    Public Class action_listcolumn_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listcolumn", attributes, ExcelListColumnType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListColumnType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o1 As Object = accessor.prev.result.Obj
            Dim s1 As Object = o1.Range
            accessor.result = ExcelRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same read-and-wrap pattern, for a list object.
    ''' </summary>
    Public Class action_listobject_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listobject", attributes, ExcelListObjectType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListObjectType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o1 As Object = accessor.prev.result.Obj
            Dim s1 As Object = o1.Range
            accessor.result = ExcelRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same read-and-wrap pattern, for a list row.
    ''' </summary>
    Public Class action_listrow_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listrow", attributes, ExcelListRowType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelListRowType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o1 As Object = accessor.prev.result.Obj
            Dim s1 As Object = o1.Range
            accessor.result = ExcelRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same read-and-wrap pattern, for a pivot cell.
    ''' </summary>
    Public Class action_pivotcell_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotcell", attributes, ExcelPivotCellType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotCellType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o1 As Object = accessor.prev.result.Obj
            Dim s1 As Object = o1.Range
            accessor.result = ExcelRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Resolves Range relative to an existing range, so chains such as range.Range(...) stay typed
    ''' as ranges.
    ''' </summary>
    Public Class action_range_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Same one-or-two-argument branching as the application action. With no parameters,
            ' resolved is left as it was and the prior accessor.result is returned.
            If accessor.Has1Params Then
                Dim o1 As Object = accessor.prev.result.Obj
                Dim param_Cell1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim s1 As Object = o1.Range(param_Cell1)
                accessor.result = ExcelRangeType.Result(s1)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim o1 As Object = accessor.prev.result.Obj
                Dim param_Cell1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Cell2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim s1 As Object = o1.Range(param_Cell1, param_Cell2)
                accessor.result = ExcelRangeType.Result(s1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Counterpart of the groupshapes action for a shapes collection: one index argument, with a
    ''' shape-range result.
    ''' </summary>
    Public Class action_shapes_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shapes", attributes, ExcelShapesType.Id, ExcelShapeRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapesType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o1 As Object = accessor.prev.result.Obj
            ' As with groupshapes, param1 is used unconditionally as the index passed to Range.
            Dim param_Index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim s1 As Object = o1.Range(param_Index)
            accessor.result = ExcelShapeRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Same read-and-wrap pattern, for a smart tag.
    ''' </summary>
    Public Class action_smarttag_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttag", attributes, ExcelSmartTagType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSmartTagType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o1 As Object = accessor.prev.result.Obj
            Dim s1 As Object = o1.Range
            accessor.result = ExcelRangeType.Result(s1)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Resolves Worksheet.Range with one or two cell arguments. It is the last of the thirteen
    ''' actions registered in InitializeMetadata.
    ''' </summary>
    Public Class action_worksheet_range
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' One parameter calls Range(Cell1) and two call Range(Cell1, Cell2). Any other count
            ' falls through both branches without setting resolved.
            If accessor.Has1Params Then
                Dim o1 As Object = accessor.prev.result.Obj
                Dim param_Cell1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim s1 As Object = o1.Range(param_Cell1)
                accessor.result = ExcelRangeType.Result(s1)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim o1 As Object = accessor.prev.result.Obj
                Dim param_Cell1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_Cell2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both arguments are parsed separately before the call, so each may be an address
                ' string or another parsed value that the late-bound Range accepts.
                Dim s1 As Object = o1.Range(param_Cell1, param_Cell2)
                accessor.result = ExcelRangeType.Result(s1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
