' Adds a "Borders" step to script chains for eight kinds of spreadsheet objects, and a separate
' nested action serves each kind. InitializeMetadata registers the eight actions. At run time an
' action's CanHandle compares the previous step's result type id with the one subject id that
' action accepts. Execute then reads the Borders member of the wrapped object by late binding and
' wraps it as an ExcelBordersType result. Every action stores its outcome in the accessor (result
' and resolved flag) and returns that same result, and only the cell-format action also accepts an
' assignment.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can discover it without a direct reference to the type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class BordersResolver
    Inherits AbstractExcelCollectionResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fills the inherited _actions list with one action per subject type, each built with
    ''' ResolverActionAttributes.None. The order matches the comma-joined list in SubjectTypeIds, so
    ''' a new subject needs an entry in both places.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_aboveaverage_borders(ResolverActionAttributes.None)
        _actions.Add(action)
        Dim action2 As New action_cellformat_borders(ResolverActionAttributes.None)
        _actions.Add(action2)
        Dim action3 As New action_formatcondition_borders(ResolverActionAttributes.None)
        _actions.Add(action3)
        Dim action4 As New action_range_borders(ResolverActionAttributes.None)
        _actions.Add(action4)
        Dim action5 As New action_style_borders(ResolverActionAttributes.None)
        _actions.Add(action5)
        Dim action6 As New action_tablestyleelement_borders(ResolverActionAttributes.None)
        _actions.Add(action6)
        Dim action7 As New action_top10_borders(ResolverActionAttributes.None)
        _actions.Add(action7)
        Dim action8 As New action_uniquevalues_borders(ResolverActionAttributes.None)
        _actions.Add(action8)
    End Sub

    ''' <summary>
    ''' The name scripts use for this step. Each Execute names the Borders member directly, so
    ''' changing this string does not change which member is read.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Borders"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined ids of the eight subject types, with no spaces around the commas, in the same
    ''' order as the actions registered in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAboveAverageType.Id & "," &
                ExcelCellFormatType.Id & "," &
                ExcelFormatConditionType.Id & "," &
                ExcelRangeType.Id & "," &
                ExcelStyleType.Id & "," &
                ExcelTableStyleElementType.Id & "," &
                ExcelTop10Type.Id & "," &
                ExcelUniqueValuesType.Id
        End Get
    End Property

    ''' <summary>
    ''' One result id serves all eight actions: whatever the subject, a read yields an
    ''' ExcelBordersType result.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelBordersType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can refer to this resolver's id without an instance; TypeId returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.borders"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Returns a lower-case key that matches the resolver name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "borders"
        End Get
    End Property

    ''' <summary>
    ''' Action for above-average subjects; it is read only, because Execute never looks at
    ''' accessor.isSettingValue.
    ''' </summary>
    Public Class action_aboveaverage_borders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Gives the base action its name, the attributes, the subject type id it accepts and
            ' the result type id it produces.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, ExcelBordersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only when the previous step's result carries the above-average type id;
            ' resolver, scope and context are not consulted.
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is held as Object, so prev.Borders is bound by name at run time, and a wrapped
            ' object without that member fails here rather than at compile time.
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.Borders
            ' Wrapping tags the raw borders object with the ExcelBordersType id, which a following
            ' step's CanHandle can then test.
            accessor.result = ExcelBordersType.Result(result)
            ' Marks the accessor as resolved; the same result object is also returned to the
            ' caller.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The one action in this resolver with a setter branch, which is chosen by
    ''' accessor.isSettingValue.
    ''' </summary>
    Public Class action_cellformat_borders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ExcelBordersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The value, a borders object, arrives from AnyVal and the late-bound Borders
                ' setter receives it as it is.
                Dim value As Object = accessor.value.AnyVal
                Dim prev As Object = accessor.prev.result.Obj
                prev.Borders = value
                ' After an assignment the result stays the previous cell-format result rather than
                ' a borders result, so a chain continues on the cell format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The read branch works the same way as the read-only actions: a late-bound
                ' Borders read wrapped as ExcelBordersType.
                Dim prev As Object = accessor.prev.result.Obj
                Dim result As Object = prev.Borders
                accessor.result = ExcelBordersType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for format-condition subjects; it follows the same steps as the
    ''' above-average action but checks its own type id.
    ''' </summary>
    Public Class action_formatcondition_borders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelBordersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.Borders
            accessor.result = ExcelBordersType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for range subjects. For example, when the previous step produced a range
    ''' result, CanHandle matches ExcelRangeType.Id and Execute returns that range's borders wrapped
    ''' as ExcelBordersType.
    ''' </summary>
    Public Class action_range_borders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelBordersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.Borders
            accessor.result = ExcelBordersType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for style subjects; CanHandle checks ExcelStyleType.Id.
    ''' </summary>
    Public Class action_style_borders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, ExcelBordersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.Borders
            accessor.result = ExcelBordersType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for table-style-element subjects; CanHandle checks
    ''' ExcelTableStyleElementType.Id.
    ''' </summary>
    Public Class action_tablestyleelement_borders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyleelement", attributes, ExcelTableStyleElementType.Id, ExcelBordersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTableStyleElementType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.Borders
            accessor.result = ExcelBordersType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for top-10 subjects; CanHandle checks ExcelTop10Type.Id.
    ''' </summary>
    Public Class action_top10_borders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, ExcelBordersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.Borders
            accessor.result = ExcelBordersType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only action for unique-values subjects, the last of the eight registered in
    ''' InitializeMetadata.
    ''' </summary>
    Public Class action_uniquevalues_borders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, ExcelBordersType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim prev As Object = accessor.prev.result.Obj
            Dim result As Object = prev.Borders
            accessor.result = ExcelBordersType.Result(result)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
