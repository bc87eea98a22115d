' Exposes eight Office members to the script engine as element resolvers: ResolveConflict,
' Restore, RightIndent, RotatedBounds, RowCount, RowIndex, RtlRun and Runs. Each class is exported
' through MEF, adds one nested action to the inherited _actions list in InitializeMetadata, and
' reports its name, subject type id, result type id and own id. At run time an action's CanHandle
' accepts only when the previous element's result carries the subject type id. Execute then takes
' the wrapped object from accessor.prev.result.Obj, calls the Office member by late binding,
' stores the wrapped outcome in accessor.result and sets accessor.resolved. The two property
' actions, RightIndent and RowIndex, branch on accessor.isSettingValue. Method arguments come from
' accessor.param1 onward through ScriptUtils.ParseAccessorParam, in the order their parameters
' were added.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Export under the IElementResolver contract lets a MEF container that imports that contract find
''' this class alongside its siblings; without the attribute a container importing IElementResolver
''' would not pick it up.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ResolveConflictResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' The nested action does the actual work at run time, while the outer resolver only describes
    ''' it and registers it in _actions.
    ''' </summary>
    Class action_sync_resolveconflict
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The last two ids pair the action with sync objects as subject and the empty type as
            ' result, the same pair the outer SubjectTypeIds and ResultTypeIds report.
            MyBase.New("sync", attributes, OfficeSyncType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Dispatch is an exact string comparison of type ids, so a result wrapped under any
            ' other id is refused. Both accessor.prev and its result are dereferenced, so they
            ' must be set before this is called.
            If (accessor.prev.result.TypeId = OfficeSyncType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' param0 is typed Object, so the call below is bound at run time; a missing member or
            ' an unsuitable argument surfaces as a runtime exception from the late binder rather
            ' than at compile time.
            Dim param0 As Object = accessor.prev.result.Obj

            ' The single script argument is parsed into a plain Object here; any conversion to the
            ' member's parameter type is left to the late-bound call.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            param0.ResolveConflict(param1)

            ' The call yields nothing the script can use, so the element produces the empty
            ' result. Setting resolved marks this element as handled.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            ' The returned object is the same one stored in accessor.result, so callers can read
            ' either.
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers one action with one argument; that argument is what Execute reads from
    ''' accessor.param1.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' cyrevan element resolver for office
        Dim a_sync_resolveconflict As New action_sync_resolveconflict(ResolverActionAttributes.None)
        ' Typed with the sync conflict resolution type id, unlike the generic object parameters
        ' some sibling actions use.
        Dim paramSyncConflictResolution As New ElementResolverParameter("SyncConflictResolution", OfficeMsoSyncConflictResolutionTypeType.Id, False)
        a_sync_resolveconflict.Add(paramSyncConflictResolution)
        ' Adding to the inherited _actions list attaches the configured action to this resolver.
        _actions.Add(a_sync_resolveconflict)
    End Sub

    ''' <summary>
    ''' Name matches the Office member that Execute invokes.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ResolveConflict"
        End Get
    End Property

    ''' <summary>
    ''' Reports the same subject id that the action's constructor receives and CanHandle compares
    ''' against.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeSyncType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id is readable without an instance; TypeId below returns this same value.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.resolveconflict"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' A single image key is returned as the whole string.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "resolveconflict"
        End Get
    End Property

End Class


<Export(GetType(IElementResolver))> _
Public Class RestoreResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Action for reading and restoring a document library version object.
    ''' </summary>
    Class action_documentlibraryversion_restore
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' ObjectType as result means whatever Restore returns is wrapped generically, with no
            ' typed conversion.
            MyBase.New("documentlibraryversion", attributes, OfficeDocumentLibraryVersionType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeDocumentLibraryVersionType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim param0 As Object = accessor.prev.result.Obj

            ' The return value is captured and wrapped as is by ObjectType.Result; unlike
            ' ResolveConflict, the element yields the call's result instead of the empty one.
            Dim ret As Object = param0.Restore()

            accessor.result = ObjectType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' No parameters are added, so Execute reads no accessor.param values.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' cyrevan element resolver for office
        Dim a_documentlibraryversion_restore As New action_documentlibraryversion_restore(ResolverActionAttributes.None)
        _actions.Add(a_documentlibraryversion_restore)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Restore"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeDocumentLibraryVersionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.restore"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "restore"
        End Get
    End Property

End Class


<Export(GetType(IElementResolver))> _
Public Class RightIndentResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' One action serves both reading and writing the property, chosen per call by
    ''' accessor.isSettingValue.
    ''' </summary>
    Class action_paragraphformat2_rightindent
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' DoubleType is the result of the read branch; the write branch returns the previous
            ' result instead.
            MyBase.New("paragraphformat2", attributes, OfficeParagraphFormat2Type.Id, DoubleType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeParagraphFormat2Type.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue separates an assignment to the property from a read of it; each
            ' branch sets accessor.result and accessor.resolved on its own.
            If (accessor.isSettingValue) Then
                ' The double reaches RightIndent as a number, so the current culture plays no
                ' part. The late-bound assignment below converts it to the member's type.
                Dim param0 As Double = accessor.value.DoubleVal

                ' The assignment goes to the same wrapped object the read branch would query.
                Dim param1 As Object = accessor.prev.result.Obj
                param1.RightIndent = param0

                ' Returning the previous result keeps the chain on the paragraph format object
                ' rather than on the number. Setting 12.5, for example, leaves accessor.result as
                ' the same wrapper the previous element produced, so a following element still
                ' acts on the paragraph format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim param0 As Object = accessor.prev.result.Obj

                ' The read is late-bound, so the value arrives as Object with whatever type the
                ' Office member gives it.
                Dim ret As Object = param0.RightIndent

                ' The getter hands the raw late-bound value to DoubleType.Result. No
                ' conversion happens here, as in the setter.
                accessor.result = DoubleType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' No parameters are added, since the property is read and written without index arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' cyrevan element resolver for office
        Dim a_paragraphformat2_rightindent As New action_paragraphformat2_rightindent(ResolverActionAttributes.None)
        _actions.Add(a_paragraphformat2_rightindent)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RightIndent"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeParagraphFormat2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.rightindent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rightindent"
        End Get
    End Property

End Class


<Export(GetType(IElementResolver))> _
Public Class RotatedBoundsResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Action forwarding eight coordinate values to the text range's RotatedBounds member.
    ''' </summary>
    Class action_textrange2_rotatedbounds
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Declared with the empty type as result, so the element yields nothing the script can
            ' chain on.
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim param0 As Object = accessor.prev.result.Obj

            ' Each argument is parsed on its own, and param1 to param8 line up positionally with
            ' X1, Y1, X2, Y2, X3, Y3, x4 and y4 as added in InitializeMetadata. Reordering either
            ' side swaps coordinates without any error.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)

            Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)

            Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)

            Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)

            Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)

            Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)

            ' Late-bound call with eight positional arguments; their order here is the order the
            ' Office member receives them.
            param0.RotatedBounds(param1, param2, param3, param4, param5, param6, param7, param8)

            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parameters are added in X then Y order for each of the four corners, which fixes how Execute
    ''' maps param1 to param8.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' cyrevan element resolver for office
        Dim a_textrange2_rotatedbounds As New action_textrange2_rotatedbounds(ResolverActionAttributes.None)
        ' All eight are declared with DoubleType, though Execute still passes them on as parsed
        ' Objects.
        Dim paramX1 As New ElementResolverParameter("X1", DoubleType.Id, False)
        a_textrange2_rotatedbounds.Add(paramX1)
        Dim paramY1 As New ElementResolverParameter("Y1", DoubleType.Id, False)
        a_textrange2_rotatedbounds.Add(paramY1)
        Dim paramX2 As New ElementResolverParameter("X2", DoubleType.Id, False)
        a_textrange2_rotatedbounds.Add(paramX2)
        Dim paramY2 As New ElementResolverParameter("Y2", DoubleType.Id, False)
        a_textrange2_rotatedbounds.Add(paramY2)
        Dim paramX3 As New ElementResolverParameter("X3", DoubleType.Id, False)
        a_textrange2_rotatedbounds.Add(paramX3)
        Dim paramY3 As New ElementResolverParameter("Y3", DoubleType.Id, False)
        a_textrange2_rotatedbounds.Add(paramY3)
        ' The lower-case names x4 and y4 are kept as written and differ only in case from the
        ' other pairs.
        Dim paramx4 As New ElementResolverParameter("x4", DoubleType.Id, False)
        a_textrange2_rotatedbounds.Add(paramx4)
        Dim paramy4 As New ElementResolverParameter("y4", DoubleType.Id, False)
        a_textrange2_rotatedbounds.Add(paramy4)
        _actions.Add(a_textrange2_rotatedbounds)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RotatedBounds"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.rotatedbounds"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rotatedbounds"
        End Get
    End Property

End Class


<Export(GetType(IElementResolver))> _
Public Class RowCountResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Read-only action returning the data source object's row count.
    ''' </summary>
    Class action_officedatasourceobject_rowcount
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Only IntegerType is given as result, and there is no isSettingValue branch, so this
            ' element is read only.
            MyBase.New("officedatasourceobject", attributes, OfficeOfficeDataSourceObjectType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeOfficeDataSourceObjectType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim param0 As Object = accessor.prev.result.Obj

            ' The late-bound read returns Object; IntegerType.Result receives it without
            ' conversion here.
            Dim ret As Object = param0.RowCount


            accessor.result = IntegerType.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' No parameters are added, so Execute reads none.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' cyrevan element resolver for office
        Dim a_officedatasourceobject_rowcount As New action_officedatasourceobject_rowcount(ResolverActionAttributes.None)
        _actions.Add(a_officedatasourceobject_rowcount)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowCount"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeOfficeDataSourceObjectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.rowcount"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowcount"
        End Get
    End Property

End Class


<Export(GetType(IElementResolver))> _
Public Class RowIndexResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Read and write action for the command bar's RowIndex, chosen per call by
    ''' accessor.isSettingValue.
    ''' </summary>
    Class action_commandbar_rowindex
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbar", attributes, OfficeCommandBarType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeCommandBarType.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If (accessor.isSettingValue) Then
                ' The integer is turned into text with CStr (3 becomes "3", for example) and
                ' passed through ScriptUtils.UndoubleQuotes. The late-bound assignment then hands
                ' that string to RowIndex, which leaves any further conversion to the binder.
                Dim param0 As String = ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))

                Dim param1 As Object = accessor.prev.result.Obj
                param1.RowIndex = param0

                ' As with RightIndent, the write branch returns the previous result, so following
                ' elements still act on the command bar.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim param0 As Object = accessor.prev.result.Obj

                ' The read branch queries the same object and wraps the raw value with
                ' IntegerType.Result.
                Dim ret As Object = param0.RowIndex

                accessor.result = IntegerType.Result(ret)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' No parameters are added; the value for a write comes from accessor.value, not from an
    ''' accessor.param.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' cyrevan element resolver for office
        Dim a_commandbar_rowindex As New action_commandbar_rowindex(ResolverActionAttributes.None)
        _actions.Add(a_commandbar_rowindex)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RowIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.rowindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rowindex"
        End Get
    End Property

End Class


<Export(GetType(IElementResolver))> _
Public Class RtlRunResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Action that calls RtlRun on a text range with no arguments.
    ''' </summary>
    Class action_textrange2_rtlrun
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim param0 As Object = accessor.prev.result.Obj

            ' The call takes no arguments and its outcome is not captured, so only its effect on
            ' the text range matters to the script.
            param0.RtlRun()

            ' The element yields the empty result, so nothing can be chained after it.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' No parameters are added, so Execute reads none.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' cyrevan element resolver for office
        Dim a_textrange2_rtlrun As New action_textrange2_rtlrun(ResolverActionAttributes.None)
        _actions.Add(a_textrange2_rtlrun)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "RtlRun"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.rtlrun"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "rtlrun"
        End Get
    End Property

End Class


<Export(GetType(IElementResolver))> _
Public Class RunsResolver
    Inherits AbstractOfficeResolver

    ''' <summary>
    ''' Action returning a sub-range of runs from a text range.
    ''' </summary>
    Class action_textrange2_runs
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result are both the text range 2 type, so the returned range can feed
            ' another Runs call or any action whose CanHandle accepts that type id.
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = OfficeTextRange2Type.Id) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim param0 As Object = accessor.prev.result.Obj

            ' The two arguments, registered as paramStart and paramNum, are parsed as plain
            ' Objects and passed positionally, start first and count second.
            Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

            Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)

            ' The range returned by the late-bound call is wrapped as OfficeTextRange2Type, which
            ' is what lets the next element's CanHandle match it.
            Dim ret As Object = param0.Runs(param1, param2)

            accessor.result = OfficeTextRange2Type.Result(ret)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers one action with two arguments in start, then count order, matching param1 and
    ''' param2 in Execute.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' cyrevan element resolver for office
        Dim a_textrange2_runs As New action_textrange2_runs(ResolverActionAttributes.None)
        ' Both parameters carry an empty name string and the generic object type, so no typed
        ' conversion is declared for them; only the local names paramStart and paramNum record
        ' their meaning.
        Dim paramStart As New ElementResolverParameter("", ObjectType.Id, False)
        a_textrange2_runs.Add(paramStart)
        Dim paramNum As New ElementResolverParameter("", ObjectType.Id, False)
        a_textrange2_runs.Add(paramNum)
        _actions.Add(a_textrange2_runs)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Runs"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    ''' <summary>
    ''' The id keeps the same lower-case office prefix as the other resolvers in this file.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.runs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Like the other resolvers here, the image key is the lower-cased member name.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "runs"
        End Get
    End Property

End Class
