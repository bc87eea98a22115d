' Exposes a set of Excel object-model members to the script engine as element resolvers: the
' worksheet chi-square functions ChiDist, ChiInv and ChiTest, the pivot members ChildField and
' ChildItems, the shape member Child and the list data format member Choices. Each resolver class
' is exported for discovery as an IElementResolver. Its InitializeMetadata registers one action
' per subject type into the inherited _actions list, along with the parameters that action
' accepts. When a step is resolved, an action's CanHandle checks the type id of the previous
' step's result. Execute then reads that result's object, parses any arguments, calls the
' same-named member on it through late binding, wraps the value with the result type's Result
' helper and marks the accessor resolved. The string properties only describe the resolver: its
' name, its subject and result type ids, its unique id and an image key.
Imports System.ComponentModel.Composition
Imports cyrevan.script
Imports cyrevan.script.common


#Region "ChiDist"
''' <summary>
''' Exported through MEF so a composition container can discover it among the IElementResolver
''' parts; it resolves ChiDist on a worksheet-function subject to a double.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ChiDistResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the single action this resolver offers and attaches both parameters to it before it
    ''' is stored in _actions, so the action already carries its full argument list when registered.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_chidist(ResolverActionAttributes.None)
        ' Arg1 and Arg2 are declared as doubles and are added in the same order that Execute reads
        ' param1 and param2.
        Dim Arg1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(Arg1)
        Dim Arg2 = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action.Add(Arg2)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChiDist"
        End Get
    End Property

    ''' <summary>
    ''' These subject and result type ids mirror the ids passed to the action's constructor; a
    ''' resolver covering several subjects joins them with commas, as ChildItems and Child do below.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id can be read without an instance; TypeId returns this same value, so the two
    ''' cannot drift apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.chidist"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ChiDistResolver.Id
        End Get
    End Property

    ''' <summary>
    ''' Image key for this resolver, the lower-case member name like the tail of Id.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "chidist"
        End Get
    End Property

    ''' <summary>
    ''' Action for the worksheetfunction subject; the base constructor receives a label, the
    ''' attributes, and the type ids the action consumes and produces.
    ''' </summary>
    Public Class action_worksheetfunction_chidist
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Returns True only when the previous step produced a worksheet-function result; any
            ' other type id, for example a pivot-field result, gives False. Reading
            ' accessor.prev.result requires a previous step with a result.
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The previous step's wrapped object is the subject; it is held as Object, so the
            ' member call below binds at run time.
            Dim source As Object = accessor.prev.result.Obj
            ' Each accessor parameter goes through ScriptUtils.ParseAccessorParam before the call,
            ' so the Excel function receives parsed values rather than the accessor's raw
            ' parameters.
            Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' Late-bound call: because source is typed Object, VB looks up ChiDist on the actual
            ' object at run time, and a subject lacking that member raises an exception here
            ' rather than at compile time.
            Dim prop As Object = source.ChiDist(arg1, arg2)
            ' The return value is wrapped by DoubleType.Result, matching the result type id this
            ' resolver declares.
            accessor.result = DoubleType.Result(prop)
            ' Marks the step as completed; the same result is both stored on the accessor and
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "ChiInv"
''' <summary>
''' Same shape as ChiDist: one worksheet-function action with two double arguments producing a
''' double, but it calls ChiInv.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ChiInvResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_chiinv(ResolverActionAttributes.None)
        Dim Arg1 = New ElementResolverParameter("Arg1", DoubleType.Id, False)
        action.Add(Arg1)
        Dim Arg2 = New ElementResolverParameter("Arg2", DoubleType.Id, False)
        action.Add(Arg2)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChiInv"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.chiinv"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ChiInvResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "chiinv"
        End Get
    End Property

    Public Class action_worksheetfunction_chiinv
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim source As Object = accessor.prev.result.Obj
            Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' ChiInv is bound late on the subject, with the two parsed arguments passed in their
            ' declared order.
            Dim prop As Object = source.ChiInv(arg1, arg2)
            accessor.result = DoubleType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "ChildField"
''' <summary>
''' Moves from a pivot field to another pivot field, so the subject and result type ids are the
''' same.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ChildFieldResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' No parameters are registered, which matches the argument-free property read in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_pivotfield_childfield(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChildField"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelPivotFieldType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.childfield"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ChildFieldResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "childfield"
        End Get
    End Property

    Public Class action_pivotfield_childfield
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ExcelPivotFieldType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim source As Object = accessor.prev.result.Obj
            ' Property read with no arguments; the returned value is wrapped as a pivot-field
            ' result whatever object comes back.
            Dim prop As Object = source.ChildField
            accessor.result = ExcelPivotFieldType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "ChildItems"
''' <summary>
''' Handles two subjects, pivot fields and pivot items, with one action for each; both declare one
''' Index parameter typed by ObjectType rather than a numeric type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ChildItemsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Each action gets its own ElementResolverParameter instance rather than sharing one; the
    ''' actions are registered pivot field first, then pivot item.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_pivotfield_childitems(ResolverActionAttributes.None)
        Dim _Index = New ElementResolverParameter("Index", ObjectType.Id, False)
        action.Add(_Index)
        _actions.Add(action)

        Dim action2 = New action_pivotitem_childitems(ResolverActionAttributes.None)
        Dim _Index2 = New ElementResolverParameter("Index", ObjectType.Id, False)
        action2.Add(_Index2)
        _actions.Add(action2)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChildItems"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of both subject type ids, one for each registered action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelPivotFieldType.Id & "," & ExcelPivotItemType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.childitems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ChildItemsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "childitems"
        End Get
    End Property

    Public Class action_pivotfield_childitems
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotFieldType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Branches on how many parameters the step supplied: none reads the ChildItems member
            ' itself, and one indexes into it. With any other count neither branch runs, resolved
            ' is left as it was, and whatever accessor.result already held is returned.
            If (accessor.Has0Params) Then
                Dim source As Object = accessor.prev.result.Obj
                Dim prop As Object = source.ChildItems
                ' With no index, the whole value read from ChildItems is returned, wrapped as a
                ' generic object.
                accessor.result = ObjectType.Result(prop)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim source As Object = accessor.prev.result.Obj
                Dim _Index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' The parsed index is passed straight through; how it selects an item is decided
                ' by the object at run time.
                Dim Prop As Object = source.ChildItems(_Index)
                accessor.result = ObjectType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Identical to the pivot-field action except for the subject type id it accepts and the label
    ''' passed to the base constructor.
    ''' </summary>
    Public Class action_pivotitem_childitems
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelPivotItemType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same zero-or-one parameter dispatch as the pivot-field action, including leaving
            ' resolved unchanged for any other count.
            If (accessor.Has0Params) Then
                Dim source As Object = accessor.prev.result.Obj
                Dim prop As Object = source.ChildItems
                accessor.result = ObjectType.Result(prop)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim source As Object = accessor.prev.result.Obj
                Dim _Index As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Prop As Object = source.ChildItems(_Index)
                accessor.result = ObjectType.Result(prop)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "Child"
''' <summary>
''' Reads Child from a shape or a shape range; the result is typed with the tri-state type from the
''' office namespace rather than with an Excel type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ChildResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Two parameterless actions, shape first and then shape range; each CanHandle accepts only its
    ''' own subject type id.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_shape_child(ResolverActionAttributes.None)
        _actions.Add(action)
        Dim action2 = New action_shaperange_child(ResolverActionAttributes.None)
        _actions.Add(action2)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Child"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.office.OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.child"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ChildResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "child"
        End Get
    End Property

    Public Class action_shape_child
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, cyrevan.script.office.OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelShapeType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim source As Object = accessor.prev.result.Obj
            ' Late-bound read of Child; the returned value is wrapped as a tri-state whatever its
            ' actual type.
            Dim prop As Object = source.Child
            accessor.result = cyrevan.script.office.OfficeMsoTriStateType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Public Class action_shaperange_child
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, cyrevan.script.office.OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelShapeRangeType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim source As Object = accessor.prev.result.Obj
            ' Same read as the shape action; only the accepted subject type differs.
            Dim prop As Object = source.Child
            accessor.result = cyrevan.script.office.OfficeMsoTriStateType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "ChiTest"
''' <summary>
''' Worksheet-function resolver like ChiDist, except that its two arguments are declared with
''' ObjectType instead of DoubleType while the result is still a double.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ChiTestResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_worksheetfunction_chitest(ResolverActionAttributes.None)
        ' Both arguments are declared as generic objects, yet Execute still parses them with
        ' ParseAccessorParam before the call.
        Dim Arg1 = New ElementResolverParameter("Arg1", ObjectType.Id, False)
        action.Add(Arg1)
        Dim Arg2 = New ElementResolverParameter("Arg2", ObjectType.Id, False)
        action.Add(Arg2)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ChiTest"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.chitest"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ChiTestResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "chitest"
        End Get
    End Property

    Public Class action_worksheetfunction_chitest
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim source As Object = accessor.prev.result.Obj
            Dim arg1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim arg2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
            ' ChiTest receives the two parsed arguments in declared order, and its return value is
            ' wrapped as a double.
            Dim prop As Object = source.ChiTest(arg1, arg2)
            accessor.result = DoubleType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region

#Region "Choices"
''' <summary>
''' Reads Choices from a list data format; it takes no parameters and returns the value as a generic
''' object.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ChoicesResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_listdataformat_choices(ResolverActionAttributes.None)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Choices"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelListDataFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.choices"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return ChoicesResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "choices"
        End Get
    End Property

    Public Class action_listdataformat_choices
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelListDataFormatType.Id) Then Return True Else Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim source As Object = accessor.prev.result.Obj
            ' The value read here is passed to ObjectType.Result unchanged, so callers receive
            ' whatever object the late-bound read produced.
            Dim prop As Object = source.Choices
            accessor.result = ObjectType.Result(prop)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
