' Exposes six MEF-exported resolvers that let the script engine reach the Zoom, ZOrderPosition,
' ZOrder, Z and ZTest members of late-bound Excel objects, plus a Constants entry point. Each
' resolver fills its inherited _actions list in InitializeMetadata with nested
' ElementResolverAction subclasses, one per subject type, and advertises the matching subject and
' result type ids as comma-joined strings. An action's CanHandle checks the type id of the
' previous chain element's result. Its Execute reads accessor.prev.result.Obj, reads, assigns or
' calls the member through late binding, stores the wrapped outcome in accessor.result and sets
' accessor.resolved. Getters replace the chain's result with the member value, while setters keep
' the previous result. ConstantsResolver instead matches on zero parameters and yields a result
' that carries only the ExcelConstantsType id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export under the IElementResolver contract lets a composition container find this
''' resolver without a direct reference. Zoom is served for both page-setup and window objects.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ZoomResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the action list the resolver works through, one action per subject type named in
    ''' SubjectTypeIds. Adding a subject type here therefore means adding its id there too. Neither
    ''' action registers parameter descriptors, because Zoom is only read or assigned and never
    ''' called with arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolverActionType As IElementResolverAction

        resolverActionType = New action_pagesetup_zoom(0)
        _actions.Add(resolverActionType)

        resolverActionType = New action_window_zoom(0)
        _actions.Add(resolverActionType)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Zoom"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Comma-joined list of every subject type the actions accept. With two ids this gives
            ' "<page-setup id>,<window id>", mirroring the two CanHandle checks below.
            Return String.Format("{0},{1}", ExcelPageSetupType.Id, ExcelWindowType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both actions declare ObjectType as their result type, so the getter wraps Zoom's
            ' value with ObjectType.Result rather than a numeric type.
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can get the resolver key without an instance; TypeId returns the same
    ''' string for instance access.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.zoom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "zoom"
        End Get
    End Property

    ''' <summary>
    ''' Handles Zoom when the previous element in the chain produced a page-setup result.
    ''' </summary>
    Class action_pagesetup_zoom
        Inherits ElementResolverAction
        ' pagesetup.zoom

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the "pagesetup" key, the attributes, the subject type id this action expects
            ' and the result type id it produces. These two ids match the ones the enclosing
            ' resolver advertises.
            MyBase.New("pagesetup", attributes, ExcelPageSetupType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The leading 1 = 1 is always true, so the type id of the previous result alone
            ' decides whether this action applies.
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelPageSetupType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' isSettingValue chooses between assigning and reading. Both paths take the target from
        ''' accessor.prev.result.Obj, so the previous element must already hold the Excel object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zoom
            If accessor.isSettingValue Then
                ' Set the value for the object/property using the input value passed in
                Dim param1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim objTmp As Object = accessor.prev.result.Obj
                ' Late-bound assignment, which needs Option Strict Off. The unquoted text is
                ' passed as a String, and any conversion to the type Zoom accepts is left to the
                ' runtime call.
                objTmp.Zoom = param1
                ' After a set, the chain keeps the page-setup result rather than the assigned
                ' value, so a following element still works on the same page-setup object.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                ' Get the value and then output the result

                ' 0 parameters
                Dim objTmp As Object = accessor.prev.result.Obj
                ' Late-bound property read. The value is wrapped with ObjectType.Result, matching
                ' the ObjectType result id declared in the constructor.
                Dim ret As Object = objTmp.Zoom
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If

            ' Returns the same object stored on accessor.result, so the caller can use either one.
            Return accessor.result

        End Function

    End Class

    ''' <summary>
    ''' Same logic as the page-setup action, chosen instead when the previous result carries the
    ''' window type id.
    ''' </summary>
    Class action_window_zoom
        Inherits ElementResolverAction
        ' window.zoom

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zoom
            If accessor.isSettingValue Then
                ' Set the value for the object/property using the input value passed in
                Dim param1 As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim objTmp As Object = accessor.prev.result.Obj
                ' Same late-bound string assignment as the page-setup setter, applied here to the
                ' window object.
                objTmp.Zoom = param1
                ' Keeps the window result in the chain after the set, as the page-setup setter
                ' does.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                ' Get the value and then output the result

                ' 0 parameters
                Dim objTmp As Object = accessor.prev.result.Obj
                Dim ret As Object = objTmp.Zoom
                accessor.result = ObjectType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Read-only resolver: neither action looks at isSettingValue, so every Execute reads
''' ZOrderPosition and returns an integer result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ZOrderPositionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverActionType As IElementResolverAction

        resolverActionType = New action_shape_zorderposition(0)
        _actions.Add(resolverActionType)

        resolverActionType = New action_shaperange_zorderposition(0)
        _actions.Add(resolverActionType)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ZOrderPosition"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Shape and shape-range ids, each tested by one action's CanHandle.
            Return String.Format("{0},{1}", ExcelShapeType.Id, ExcelShapeRangeType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Both actions wrap the position with IntegerType.Result, so only the integer id is
            ' advertised.
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.zorderposition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "zorderposition"
        End Get
    End Property

    Class action_shape_zorderposition
        Inherits ElementResolverAction
        ' shape.zorderposition

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a shape result reaches this action; a shape-range result is tested by the other
            ' action.
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' There is no branch on isSettingValue or on parameter count. The member is always read,
        ''' and the previous result is replaced by an integer-typed wrapper.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zorderposition
            ' Get the value and then output the result

            ' 0 parameters
            Dim objTmp As Object = accessor.prev.result.Obj
            ' Late-bound read on the shape object; this code passes the value to
            ' IntegerType.Result without converting it.
            Dim ret As Object = objTmp.ZOrderPosition
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    Class action_shaperange_zorderposition
        Inherits ElementResolverAction
        ' shaperange.zorderposition

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zorderposition
            ' Get the value and then output the result

            ' 0 parameters
            Dim objTmp As Object = accessor.prev.result.Obj
            ' Same read as the shape action, taken from the shape-range object.
            Dim ret As Object = objTmp.ZOrderPosition
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' ZOrder is used in two ways here. For chart objects and OLE objects it is read as a value. For
''' shapes and shape ranges it is called as a method with a ZOrderCmd argument.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ZOrderResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Only the shape and shape-range actions get a parameter descriptor. The other three take
    ''' none, which fits their Execute bodies reading ZOrder with no arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim resolverActionType As IElementResolverAction

        resolverActionType = New action_chartobject_zorder(0)
        _actions.Add(resolverActionType)

        resolverActionType = New action_oleobject_zorder(0)
        _actions.Add(resolverActionType)

        resolverActionType = New action_oleobjects_zorder(0)
        _actions.Add(resolverActionType)

        resolverActionType = New action_shape_zorder(0)
        ' Declares the single ZOrderCmd argument, typed as the Office MsoZOrderCmd type id;
        ' Execute reads it from accessor.param1.
        resolverActionType.Add(New ElementResolverParameter("ZOrderCmd", cyrevan.script.office.OfficeMsoZOrderCmdType.Id, False))
        _actions.Add(resolverActionType)

        resolverActionType = New action_shaperange_zorder(0)
        resolverActionType.Add(New ElementResolverParameter("ZOrderCmd", cyrevan.script.office.OfficeMsoZOrderCmdType.Id, False))
        _actions.Add(resolverActionType)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ZOrder"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Five subject ids, one per action, in the same order the actions are added.
            Return String.Format("{0},{1},{2},{3},{4}", ExcelChartObjectType.Id, ExcelOLEObjectType.Id, ExcelOLEObjectsType.Id, ExcelShapeType.Id, ExcelShapeRangeType.Id)
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Two result ids, because the three reading actions produce IntegerType and the shape
            ' and shape-range calls produce EmptyType. For example, chartobject.zorder yields an
            ' integer result and shape.zorder yields an empty one.
            Return IntegerType.Id & "," & EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.zorder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "zorder"
        End Get
    End Property

    Class action_chartobject_zorder
        Inherits ElementResolverAction
        ' chartobject.zorder

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is IntegerType because ZOrder is read here, not called with a
            ' command.
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zorder
            ' Get the value and then output the result

            ' 0 parameters
            Dim objTmp As Object = accessor.prev.result.Obj
            ' With no argument list, ZOrder is a late-bound property read; its value is wrapped as
            ' an integer result.
            Dim ret As Object = objTmp.ZOrder
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    Class action_oleobject_zorder
        Inherits ElementResolverAction
        ' oleobject.zorder

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Single OLE object counterpart of the chart-object action; only the subject type id
            ' differs.
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zorder
            ' Get the value and then output the result

            ' 0 parameters
            Dim objTmp As Object = accessor.prev.result.Obj
            Dim ret As Object = objTmp.ZOrder
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    Class action_oleobjects_zorder
        Inherits ElementResolverAction
        ' oleobjects.zorder

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the OLE objects collection type as subject; Execute matches the single-object
            ' action.
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zorder
            ' Get the value and then output the result

            ' 0 parameters
            Dim objTmp As Object = accessor.prev.result.Obj
            Dim ret As Object = objTmp.ZOrder
            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    Class action_shape_zorder
        Inherits ElementResolverAction
        ' shape.zorder

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type is EmptyType because ZOrder is called as a command on the shape and
            ' no value is kept.
            MyBase.New("shape", attributes, ExcelShapeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' No parameter-count check is made here, so whatever accessor.param1 holds is parsed and
        ''' passed to the call.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zorder
            ' 1 parameters
            Dim objTmp As Object = accessor.prev.result.Obj
            ' ParseAccessorParam turns the script argument into the value given to the late-bound
            ' call. The ZOrderCmd descriptor registered in InitializeMetadata names the type it is
            ' expected to have.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Invoked as a method for its effect on stacking order; any return value is dropped.
            objTmp.ZOrder(param1)
            ' The chain's result becomes an empty result, so the shape is no longer the current
            ' object after this element.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

    Class action_shaperange_zorder
        Inherits ElementResolverAction
        ' shaperange.zorder

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.zorder
            ' 1 parameters
            Dim objTmp As Object = accessor.prev.result.Obj
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Same command call as the shape action, applied to every shape in the range object
            ' the previous element produced.
            objTmp.ZOrder(param1)
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Reads or sets a Double-valued Z on a three-D format object.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ZResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverActionType As IElementResolverAction

        resolverActionType = New action_threedformat_z(0)
        _actions.Add(resolverActionType)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Z"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A single subject id, so no comma-joining is needed.
            Return ExcelThreeDFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.z"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "z"
        End Get
    End Property

    Class action_threedformat_z
        Inherits ElementResolverAction
        ' threedformat.z

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelThreeDFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same set/get split as Zoom, except that the setter reads accessor.value.DoubleVal
        ''' instead of unquoted text. The value is therefore already numeric before the assignment.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.z
            If accessor.isSettingValue Then
                ' Set the value for the object/property using the input value passed in
                Dim param1 As Double = accessor.value.DoubleVal
                Dim objTmp As Object = accessor.prev.result.Obj
                ' Late-bound. param1 holds DoubleVal as a Double.
                objTmp.Z = param1
                ' Keeps the three-D format result in the chain after the set, as the Zoom setters
                ' do.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                ' Get the value and then output the result

                ' 0 parameters
                Dim objTmp As Object = accessor.prev.result.Obj
                Dim ret As Object = objTmp.Z
                ' Wrapped with DoubleType.Result, matching the DoubleType result the constructor
                ' declares.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True

            End If

            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Calls the worksheet function ZTest with two or three arguments and returns a double result.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ZTestResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverActionType As IElementResolverAction

        ' Registers three descriptors: Arg1 as an object, Arg2 as a double and Arg3 as an object.
        ' Execute also accepts calls that supply only the first two.
        resolverActionType = New action_worksheetfunction_ztest(0)
        resolverActionType.Add(New ElementResolverParameter("Arg1", ObjectType.Id, False))
        resolverActionType.Add(New ElementResolverParameter("Arg2", DoubleType.Id, False))
        resolverActionType.Add(New ElementResolverParameter("Arg3", ObjectType.Id, False))
        _actions.Add(resolverActionType)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ZTest"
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
            Return "excel.ztest"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "ztest"
        End Get
    End Property

    Class action_worksheetfunction_ztest
        Inherits ElementResolverAction
        ' worksheetfunction.ztest

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If 1 = 1 AndAlso accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Picks the call form by argument count, testing Has2Params before Has3Params. With any
        ''' other count neither branch runs, so accessor.result and resolved are returned as they
        ''' were before this call.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' result.ztest
            If accessor.Has2Params Then
                ' 2 parameters
                Dim objTmp As Object = accessor.prev.result.Obj
                ' Each argument goes through ParseAccessorParam, and this code does not force Arg2
                ' to Double despite its descriptor; the late-bound call receives the parsed
                ' values.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' The two-argument form leaves out the third argument instead of passing a
                ' placeholder.
                Dim ret As Object = objTmp.ZTest(param1, param2)
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                ' 3 parameters
                Dim objTmp As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                ' Three-argument late-bound call; its value is wrapped as a double result, as on
                ' the two-argument path.
                Dim ret As Object = objTmp.ZTest(param1, param2, param3)
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result

        End Function

    End Class

End Class

''' <summary>
''' Provides the constants root for scripts. It matches on argument count rather than on the
''' previous result's type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ConstantsResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim resolverActionType As IElementResolverAction

        resolverActionType = New action_noparam(0)
        _actions.Add(resolverActionType)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Constants"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the top-level Excel type id, although CanHandle below does not test
            ' it.
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constants"
        End Get
    End Property

    Class action_noparam
        Inherits ElementResolverAction
        ' excel.constants

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Uses the key "noparam" with the Excel and ExcelConstants type ids;
            ' InitializeMetadata adds no parameter descriptors for it.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelConstantsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts any element with zero parameters. Unlike every other action here, it never
            ' reads accessor.prev.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' excel.constants
            Dim ret As Result = New Result
            ret.TypeId = ExcelConstantsType.Id
            accessor.result = ret
            ' Marks the element resolved even though no Excel call is made.
            accessor.resolved = True

            Return accessor.result

        End Function

    End Class

End Class
