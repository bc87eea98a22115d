' Registers three script element resolvers with MEF through the Export attribute, each exposing
' one member of spreadsheet objects to the scripting engine: Locked on ten subject types,
' LockedText on a control format, and a LockServerFile call on a workbook. Each resolver fills its
' inherited _actions list in InitializeMetadata with nested action classes, one per subject type.
' During resolution an action's CanHandle compares the type id of the previous element's result
' with its own subject type, and Execute then reads or writes the member on that result's wrapped
' object through late binding. Reads wrap the value in a typed result, while writes hand back the
' previous result so a chain keeps working on the same object.
Imports System.ComponentModel.Composition

'--------------------------------------------------------------------------------------------------
'locked
'--------------------------------------------------------------------------------------------------
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class LockedResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action per subject type, in the same order as the ids in SubjectTypeIds. An
    ''' element whose previous result has none of these ten type ids is not matched by any action of
    ''' this resolver.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'actions mapping
        Dim action_cellformat_locked As New action_cellformat_locked(0)
        ' The cell format action reports the generic object result type, so a read is not forced
        ' into a boolean.
        _actions.Add(action_cellformat_locked)

        ' The chart object action and the seven actions after it, other than range, report boolean
        ' results and take their set value from BooleanVal.
        Dim action_chartobject_locked As New action_chartobject_locked(0)
        _actions.Add(action_chartobject_locked)

        Dim action_chartobjects_locked As New action_chartobjects_locked(0)
        _actions.Add(action_chartobjects_locked)

        Dim action_linkformat_locked As New action_linkformat_locked(0)
        _actions.Add(action_linkformat_locked)

        Dim action_oleobject_locked As New action_oleobject_locked(0)
        _actions.Add(action_oleobject_locked)

        Dim action_oleobjects_locked As New action_oleobjects_locked(0)
        _actions.Add(action_oleobjects_locked)

        ' Range is paired with cell format: both report ObjectType and read AnyVal when setting.
        Dim action_range_locked As New action_range_locked(0)
        _actions.Add(action_range_locked)

        Dim action_scenario_locked As New action_scenario_locked(0)
        _actions.Add(action_scenario_locked)

        Dim action_shape_locked As New action_shape_locked(0)
        _actions.Add(action_shape_locked)

        Dim action_style_locked As New action_style_locked(0)
        _actions.Add(action_style_locked)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Locked"
        End Get
    End Property

    ''' <summary>
    ''' Comma-joined list of the ten subject type ids with no spaces between them, one id for each
    ''' action registered in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelCellFormatType.Id & "," &
                ExcelChartObjectType.Id & "," &
                ExcelChartObjectsType.Id & "," &
                ExcelLinkFormatType.Id & "," &
                ExcelOLEObjectType.Id & "," &
                ExcelOLEObjectsType.Id & "," &
                ExcelRangeType.Id & "," &
                ExcelScenarioType.Id & "," &
                ExcelShapeType.Id & "," &
                ExcelStyleType.Id
        End Get
    End Property

    ''' <summary>
    ''' Union of the actions' result types: Object comes from the cell format and range actions,
    ''' Boolean from the other eight.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.ObjectType.Id & "," &
                common.BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can refer to this resolver's id without an instance; TypeId returns
    ''' the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.locked"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "locked"
        End Get
    End Property

    ''' <summary>
    ''' Handles Locked when the subject is a cell format. It is the first of ten actions that differ
    ''' only in subject type, result type and which value accessor they read when setting.
    ''' </summary>
    Public Class action_cellformat_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            ' Arguments are the action key, the caller's attributes, the subject type id that
            ' CanHandle also tests, and the result type that reads produce.
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Matching rests only on the type id of the preceding element's result; resolver,
            ' scope and context are not consulted.
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            ' One Execute serves both directions: when isSettingValue is set the member is
            ' assigned, otherwise it is read.
            If accessor.isSettingValue Then
                ' AnyVal is taken instead of BooleanVal, passed through UndoubleQuotes and held as
                ' a String. Conversion to the property's own type happens at run time during the
                ' assignment below.
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound call on an Object, resolved at run time. A subject object without a
                ' Locked member raises an exception here, and resolved is then left unset.
                obj.Locked = val

                ' Setting yields the previous result unchanged. A chain that assigns Locked and
                ' then goes on to another member therefore still refers to the cell format, not to
                ' the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' ObjectType.Result carries whatever the property returned, without converting it
                ' to a boolean.
                accessor.result = common.ObjectType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same structure as the cell format action, but the set value comes from BooleanVal and reads
    ''' are wrapped as BooleanType results.
    ''' </summary>
    Public Class action_chartobject_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Matches only a single chart object result; the collection type is handled by the
            ' next action.
            If accessor.prev.result.TypeId = ExcelChartObjectType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' BooleanVal is run through UndoubleQuotes and stored as a String before the
                ' late-bound assignment.
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                obj.Locked = val

                ' Returning the chart object itself lets further members in the chain apply to it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' BooleanType.Result wraps whatever the late-bound read returned.
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Applies Locked to the collection object as one late-bound call. It does not loop over the
    ''' individual chart objects.
    ''' </summary>
    Public Class action_chartobjects_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Only the collection type id matches here; a single chart object goes to the previous
            ' action.
            If accessor.prev.result.TypeId = ExcelChartObjectsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' The whole collection receives the String value in one assignment.
                obj.Locked = val

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' The collection's own Locked value is returned, wrapped as a boolean result.
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Locked on a link format subject, with a boolean result type like the chart object
    ''' actions.
    ''' </summary>
    Public Class action_linkformat_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("linkformat", attributes, ExcelLinkFormatType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' A link format result selects this action; no other action in this resolver accepts
            ' that type id.
            If accessor.prev.result.TypeId = ExcelLinkFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound assignment on the link format object, with conversion from String
                ' done at run time.
                obj.Locked = val

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' The read value becomes a BooleanType result for the next element in the chain.
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Locked on a single OLE object; the collection has its own action below.
    ''' </summary>
    Public Class action_oleobject_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Matches the single-object type id only.
            If accessor.prev.result.TypeId = ExcelOLEObjectType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' Sets the member directly on the OLE object held by the previous result.
                obj.Locked = val

                accessor.result = accessor.prev.result
                ' The OLE object stays the current result after setting, so chaining continues on
                ' it.
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Locked on an OLE objects collection, calling the member once on the collection
    ''' object itself.
    ''' </summary>
    Public Class action_oleobjects_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Only the collection type id is accepted here.
            If accessor.prev.result.TypeId = ExcelOLEObjectsType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' One late-bound assignment covers the collection; individual members are not
                ' visited by this code.
                obj.Locked = val

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' Reads the collection-level value and wraps it as a boolean result.
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Mirrors the cell format action rather than its boolean neighbours: set takes AnyVal and get
    ''' returns an ObjectType result.
    ''' </summary>
    Public Class action_range_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Selected when the previous element produced a range result.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' Whatever value type the script supplied is read through AnyVal and becomes a
                ' String before assignment.
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound assignment on the range object held by the previous result.
                obj.Locked = val

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' Object result type, so the read is passed on as returned rather than being
                ' coerced.
                accessor.result = common.ObjectType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Locked on a scenario subject, with boolean result typing.
    ''' </summary>
    Public Class action_scenario_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("scenario", attributes, ExcelScenarioType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' A scenario result type id selects this action.
            If accessor.prev.result.TypeId = ExcelScenarioType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' Assigns the String value to the scenario through late binding.
                obj.Locked = val

                ' The scenario result is handed back unchanged after setting.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' Wraps the read value as a boolean result.
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles Locked on a shape subject, with boolean result typing.
    ''' </summary>
    Public Class action_shape_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Chosen only for a previous result of the shape type id.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound assignment on the shape; the String converts to the property's type
                ' at run time.
                obj.Locked = val

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' The shape's value is passed on as a BooleanType result.
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Last of the Locked actions; it handles a style subject with boolean result typing.
    ''' </summary>
    Public Class action_style_locked
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Matches a style result type id only.
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' Assigns the String value to the style object through late binding.
                obj.Locked = val

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                Dim val As Object = obj.Locked
                ' Wraps the style's current value as a boolean result.
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

'--------------------------------------------------------------------------------------------------
'lockedtext
'--------------------------------------------------------------------------------------------------
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class LockedTextResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single LockedText action; with only one subject type, SubjectTypeIds and
    ''' ResultTypeIds each return one id instead of a list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'actions mapping
        Dim action_controlformat_lockedtext As New action_controlformat_lockedtext(0)
        _actions.Add(action_controlformat_lockedtext)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LockedText"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only a control format subject is accepted by this resolver.
            Return ExcelControlFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Reads always produce a boolean result, since the one action declares BooleanType.
            Return common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Separate id from the Locked resolver, so the two resolvers are told apart by TypeId
            ' even though their members share a prefix.
            Return "excel.lockedtext"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "lockedtext"
        End Get
    End Property

    ''' <summary>
    ''' Same get and set pattern as the Locked actions, but it reads and writes the LockedText
    ''' member of a control format.
    ''' </summary>
    Public Class action_controlformat_lockedtext
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            ' The subject type given here must agree with the id tested in CanHandle and with the
            ' resolver's SubjectTypeIds.
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' Only a control format result selects this action.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            If accessor.isSettingValue Then
                ' The boolean value from the script is run through UndoubleQuotes and held as a
                ' String.
                Dim val As String = common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound assignment to LockedText, resolved at run time against the control
                ' format object.
                obj.LockedText = val

                ' Setting keeps the control format as the current result for any following
                ' element.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else

                Dim obj As Object = accessor.prev.result.Obj
                ' Reads the LockedText member, which is a different member from the Locked member
                ' used by the other resolver.
                Dim val As Object = obj.LockedText
                ' The value is wrapped as a boolean result for the next element.
                accessor.result = common.BooleanType.Result(val)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

'--------------------------------------------------------------------------------------------------
'lockservefile
'--------------------------------------------------------------------------------------------------
<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class LockServerFileResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the one workbook action; this resolver reports the empty type as its only result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        'actions mapping
        Dim action_workbook_lockserverfile As New action_workbook_lockserverfile(0)
        _actions.Add(action_workbook_lockserverfile)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "LockServerFile"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' EmptyType because the member is invoked as a method and yields no value to pass
            ' along the chain.
            Return common.EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id used by TypeId below and distinct from the two Locked-related ids above.
            Return "excel.lockserverfile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "lockserverfile"
        End Get
    End Property

    ''' <summary>
    ''' Invokes LockServerFile on a workbook; it has no set or get distinction.
    ''' </summary>
    Public Class action_workbook_lockserverfile
        Inherits common.ElementResolverAction

        Sub New(attributes As common.ResolverActionAttributes)
            ' Declares EmptyType as the result, matching the resolver's ResultTypeIds.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, common.EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver,
                                    scope As common.Scope,
                                    context As common.ElementContext,
                                    accessor As common.ElementAccessor) As Boolean
            ' A workbook result type id is the only one accepted.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver,
                                scope As common.Scope,
                                context As common.ElementContext,
                                accessor As common.ElementAccessor) As Object

            ' There is no isSettingValue branch: whether the script reads or assigns, the method
            ' is simply invoked.
            Dim obj As Object = accessor.prev.result.Obj
            ' Late-bound method call on the workbook. An exception it raises is not caught here
            ' and leaves resolved unset.
            obj.LockServerFile()
            ' The empty result replaces the workbook, so unlike the Locked setters, the chain does
            ' not continue on the workbook after this call.
            accessor.result = common.EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
