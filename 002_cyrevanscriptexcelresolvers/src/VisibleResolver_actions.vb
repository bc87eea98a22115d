' Implements the per-type actions of VisibleResolver as nested classes, one for each subject type
' the resolver lists. Control arrives with an ElementAccessor whose prev.result holds the object
' produced by the previous step. CanHandle accepts it only when that result's TypeId equals the
' action's subject id, and Execute then reads or writes the late-bound Visible property of
' prev.result.Obj. A read replaces accessor.result with a typed wrapper of the value, while a
' write keeps the previous result so the script goes on working with the same object.
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

Partial Public Class VisibleResolver

    ''' <summary>
    ''' Applies to the Excel application object: reads come back as a BooleanType result, and writes
    ''' take the script value's BooleanVal.
    ''' </summary>
    Public Class action_application_visible
        Inherits ElementResolverAction

        ''' <summary>
        ''' Passes the key "application", the attributes chosen in
        ''' VisibleResolver.InitializeMetadata, the subject id that CanHandle compares against, and
        ''' the result id that the getter produces.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' Equivalent to the comparison alone. It assumes accessor.prev and its result are set,
            ' because a missing previous step raises a NullReferenceException here before any type
            ' check runs.
            Return If(accessor.prev.result.TypeId = ExcelApplicationType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' The write branch runs when the accessor carries a value to assign; otherwise the
            ' current value is read and becomes the new result.
            If accessor.isSettingValue Then
                ' The Boolean is turned into text first, so True becomes "True" before
                ' ScriptUtils.UndoubleQuotes sees it. The late-bound assignment below therefore
                ' receives a String, not a Boolean.
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                ' Obj is typed Object, so this assignment is resolved at run time by late binding.
                ' If the property rejects the text, the call throws and the accessor is never
                ' marked resolved.
                obj.Visible = expr
                ' Keeping the previous result instead of a Boolean lets a chained step continue on
                ' the same application object.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                ' Late-bound read; whatever the object returns is handed to BooleanType.Result
                ' with no conversion in this code.
                Dim val = obj.Visible
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            ' On both paths this is the value just stored in accessor.result, so callers may use
            ' either the return value or the accessor.
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a single chart, and its getter wraps the value as ExcelXlSheetVisibilityType.
    ''' Like every action here whose result type is not BooleanType, its setter reads the untyped
    ''' AnyVal rather than BooleanVal.
    ''' </summary>
    Public Class action_chart_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result id declared here matches the wrapper used in the getter, so the metadata
            ' and the returned value agree.
            MyBase.New("chart", attributes, ExcelChartType.Id, ExcelXlSheetVisibilityType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' Only a result typed as ExcelChartType reaches this action; a Charts collection
            ' result is matched by action_charts_visible instead.
            Return If(accessor.prev.result.TypeId = ExcelChartType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Example: an AnyVal holding 2 becomes the text "2" through CStr, and that string,
                ' after UndoubleQuotes, is what the late-bound setter receives.
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The chart stays the current result after the write, so the next step in the
                ' chain acts on the same chart.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                ' Uses the same wrapper as action_worksheet_visible, so chart and worksheet reads
                ' come back as one result type.
                accessor.result = ExcelXlSheetVisibilityType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a single chart object and follows the Boolean pattern of
    ''' action_application_visible, differing only in its key and subject id.
    ''' </summary>
    Public Class action_chartobject_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobject", attributes, ExcelChartObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' Only an exact match on ExcelChartObjectType is accepted, so a ChartObjects
            ' collection is left to action_chartobjects_visible.
            Return If(accessor.prev.result.TypeId = ExcelChartObjectType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                ' BooleanType here matches the result id passed to the constructor.
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a ChartObjects collection: one late-bound call reads or assigns Visible on the
    ''' collection object itself, with no loop over its members in this code.
    ''' </summary>
    Public Class action_chartobjects_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chartobjects", attributes, ExcelChartObjectsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelChartObjectsType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The collection, not any of its members, remains the current result after a
                ' write.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                ' The collection's own Visible value is wrapped as a single BooleanType result.
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a Charts collection and declares ObjectType as its result, so the getter passes
    ''' the Visible value on without fixing it to a Boolean or an enumeration. The sheets and
    ''' worksheets actions work the same way.
    ''' </summary>
    Public Class action_charts_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("charts", attributes, ExcelChartsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelChartsType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Takes AnyVal, matching the untyped result; if that value is a Boolean, CStr
                ' turns it into "True" or "False" before the assignment.
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The Charts collection remains the chained result.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                ' ObjectType.Result receives the raw late-bound value unchanged by this code.
                accessor.result = ObjectType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a cell comment and uses the Boolean pattern: BooleanVal on write, BooleanType on
    ''' read.
    ''' </summary>
    Public Class action_comment_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("comment", attributes, ExcelCommentType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' Matches ExcelCommentType only; any other subject type yields False.
            Return If(accessor.prev.result.TypeId = ExcelCommentType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                ' The text produced from the Boolean is assigned late-bound, so turning it back
                ' into a Boolean is left to the call itself.
                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a fill format and reports an OfficeMsoTriStateType result, one of six subjects
    ''' here that use that type. Writes come from AnyVal.
    ''' </summary>
    Public Class action_fillformat_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelFillFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Example: a numeric AnyVal such as 1 becomes "1" after CStr and is assigned as
                ' text; no range check on the number is made here.
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The fill format stays the current result after the write.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                ' Wraps the raw value as OfficeMsoTriStateType, matching the result id given to
                ' the constructor.
                accessor.result = OfficeMsoTriStateType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Line-format counterpart of action_fillformat_visible, with the same AnyVal write and
    ''' tri-state read.
    ''' </summary>
    Public Class action_lineformat_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' Only ExcelLineFormatType is accepted; a fill format result fails this check and
            ' matches action_fillformat_visible instead.
            Return If(accessor.prev.result.TypeId = ExcelLineFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As with the other tri-state subjects, nothing here limits the text to particular
                ' values before it is assigned.
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = OfficeMsoTriStateType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a defined name and uses the Boolean pattern on both paths.
    ''' </summary>
    Public Class action_name_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The key "name" passed here is separate from the resolver's own Name property, which
            ' returns "Visible".
            MyBase.New("name", attributes, ExcelNameType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelNameType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' BooleanVal is read whatever form the script value took; its text form is what
                ' reaches Visible.
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a single OLE object, with Boolean reads and writes.
    ''' </summary>
    Public Class action_oleobject_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobject", attributes, ExcelOLEObjectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' A collection result of type ExcelOLEObjectsType does not match here;
            ' action_oleobjects_visible handles it.
            Return If(accessor.prev.result.TypeId = ExcelOLEObjectType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The OLE object remains the chained result after assignment.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to an OLEObjects collection; Visible is read or set on the collection object in one
    ''' late-bound call.
    ''' </summary>
    Public Class action_oleobjects_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("oleobjects", attributes, ExcelOLEObjectsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelOLEObjectsType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                ' The collection's single Visible value comes back wrapped as BooleanType.
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a single Phonetic object with the Boolean pattern.
    ''' </summary>
    Public Class action_phonetic_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("phonetic", attributes, ExcelPhoneticType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' This object and the Phonetics collection are told apart only by the exact subject id
            ' compared here.
            Return If(accessor.prev.result.TypeId = ExcelPhoneticType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Collection counterpart of action_phonetic_visible, acting on the Phonetics object as a
    ''' whole.
    ''' </summary>
    Public Class action_phonetics_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("phonetics", attributes, ExcelPhoneticsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelPhoneticsType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The Phonetics collection stays the current result after a write.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a pivot item and uses the Boolean pattern for both reading and assigning its
    ''' visibility.
    ''' </summary>
    Public Class action_pivotitem_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelPivotItemType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                ' A failed assignment on the pivot item surfaces as an exception from the
                ' late-bound call, which leaves accessor.result and resolved untouched by this
                ' method.
                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a shadow format, another OfficeMsoTriStateType subject with AnyVal writes.
    ''' </summary>
    Public Class action_shadowformat_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelShadowFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The shadow format remains the chained result.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = OfficeMsoTriStateType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a single shape; it is read as OfficeMsoTriStateType and written from AnyVal, like
    ''' the format subjects.
    ''' </summary>
    Public Class action_shape_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' Only ExcelShapeType matches; a ShapeRange result goes to action_shaperange_visible.
            Return If(accessor.prev.result.TypeId = ExcelShapeType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The shape remains the chained result after assignment.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = OfficeMsoTriStateType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a shape range and reads or sets Visible on the range object with one late-bound
    ''' call, with no loop over its shapes in this code.
    ''' </summary>
    Public Class action_shaperange_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelShapeRangeType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                ' One tri-state result is returned for the whole range.
                accessor.result = OfficeMsoTriStateType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a Sheets collection with an ObjectType result, like the charts and worksheets
    ''' actions.
    ''' </summary>
    Public Class action_sheets_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sheets", attributes, ExcelSheetsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelSheetsType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is converted to text whatever its kind, so numbers and Booleans alike
                ' reach the setter as strings.
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = ObjectType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a 3-D format, the last of the six OfficeMsoTriStateType subjects.
    ''' </summary>
    Public Class action_threedformat_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("threedformat", attributes, ExcelThreeDFormatType.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelThreeDFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The 3-D format remains the chained result after assignment.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = OfficeMsoTriStateType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a window and uses the Boolean pattern.
    ''' </summary>
    Public Class action_window_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelWindowType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.BooleanVal))
                Dim obj As Object = accessor.prev.result.Obj

                ' Example: a BooleanVal of False is assigned as the text "False" through late
                ' binding.
                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = BooleanType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a single worksheet and shares ExcelXlSheetVisibilityType and AnyVal handling with
    ''' action_chart_visible.
    ''' </summary>
    Public Class action_worksheet_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelXlSheetVisibilityType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            ' A Worksheets collection result fails this check and goes to
            ' action_worksheets_visible.
            Return If(accessor.prev.result.TypeId = ExcelWorksheetType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                ' Wraps the raw late-bound value in the sheet-visibility result type declared in
                ' the constructor.
                accessor.result = ExcelXlSheetVisibilityType.Result(val)

                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Applies to a Worksheets collection and returns ObjectType, like the charts and sheets
    ''' actions.
    ''' </summary>
    Public Class action_worksheets_visible
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheets", attributes, ExcelWorksheetsType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, _
                                   scope As Scope, _
                                   context As ElementContext, _
                                   accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelWorksheetsType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim expr = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim obj As Object = accessor.prev.result.Obj

                obj.Visible = expr
                ' The Worksheets collection remains the chained result, so a later step still
                ' addresses the collection.
                accessor.result = accessor.prev.result

                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj

                Dim val = obj.Visible
                accessor.result = ObjectType.Result(val)

                accessor.resolved = True
            End If

            ' This action is the last one registered in InitializeMetadata and matches the last id
            ' in SubjectTypeIds.
            Return accessor.result
        End Function

    End Class

End Class
