' Resolves the script element Open by turning the previous step's result into a workbook result,
' when that result is either a recent-file object or a workbooks collection object.
' InitializeMetadata registers one nested action for each case and declares fifteen named
' parameters for the workbooks case. Each action's CanHandle tests the type id of
' accessor.prev.result, and its Execute takes that result's Obj and calls Open on it through late
' binding. Execute then wraps the returned object with ExcelWorkbookType.Result and stores it on
' the same accessor with resolved set to True. MEF can supply the class to any importer of
' IElementResolver, so it is normally obtained through composition rather than constructed
' directly.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute registers this class under the IElementResolver contract, so a MEF catalog
''' that scans this assembly offers it alongside the other resolvers. Dropping the attribute removes
''' the resolver from composition even though the class still compiles.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class OpenResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' MEF creates the part through this public parameterless constructor. VB would supply an
    ''' equivalent one only while no other constructor is declared, so keep it if a constructor with
    ''' arguments is ever added.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Fills the inherited _actions list with the two actions this resolver can run. Each action
    ''' carries its own subject and result type ids and decides for itself in CanHandle whether it
    ''' applies to the incoming accessor.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' Built with Nothing for its attributes, like the workbooks action below. It declares no
        ' parameters because its Execute calls Open with no arguments and never reads
        ' accessor.param1 or any later parameter.
        Dim action_recentfile_open As New action_recentfile_open(Nothing)
        _actions.Add(action_recentfile_open)

        Dim action_workbooks_open As New action_workbooks_open(Nothing)
        ' The order of these Add calls matches the positions param1 to param15 that
        ' action_workbooks_open.Execute passes to Open. Reordering, inserting or removing an entry
        ' here without changing Execute makes the declared names disagree with the values actually
        ' sent in each position. Only Filename uses StringType.Id, and every later entry uses
        ' ObjectType.Id.
        action_workbooks_open.Add(New ElementResolverParameter("Filename", StringType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("UpdateLinks", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("ReadOnly", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("Format", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("Password", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("WriteResPassword", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("IgnoreReadOnlyRecommended", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("Origin", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("Delimiter", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("Editable", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("Notify", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("Converter", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("AddToMru", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("Local", ObjectType.Id, False))
        action_workbooks_open.Add(New ElementResolverParameter("CorruptLoad", ObjectType.Id, False))

        ' The action is added only after all fifteen parameters are attached, so the list holds it
        ' fully described.
        _actions.Add(action_workbooks_open)
    End Sub

    ''' <summary>
    ''' The script-facing element name for this resolver. TypeId below gives the separate identifier
    ''' "excel.open".
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "Open"
        End Get
    End Property

    ''' <summary>
    ''' Two subject type ids joined by a single comma with no spaces, recent-file first. These are
    ''' the same two ids that the two actions' CanHandle methods test, so adding a third subject
    ''' type needs both a new id here and a new action.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRecentFileType.Id & "," & ExcelWorkbooksType.Id
        End Get
    End Property

    ''' <summary>
    ''' A single id, because both actions wrap their result with ExcelWorkbookType.Result regardless
    ''' of which subject they started from.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property


    ''' <summary>
    ''' A Shared copy of the identifier, so callers can name this resolver without holding an
    ''' instance. TypeId returns the same value, which keeps the static and instance identifiers
    ''' from drifting apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.open"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return OpenResolver.Id
        End Get
    End Property
    ''' <summary>
    ''' The key of the image associated with this resolver. It is a plain string, and nothing in
    ''' this class checks that an image with that key exists.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "open"
        End Get
    End Property

    ''' <summary>
    ''' Handles Open on a recent-file subject. The base constructor receives the action key
    ''' "recentfile" with the recent-file subject type id and the workbook result type id.
    ''' </summary>
    Public Class action_recentfile_open
        Inherits ElementResolverAction


        ''' <summary>
        ''' The attributes argument is passed through unchanged. InitializeMetadata always supplies
        ''' Nothing here.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("recentfile", attributes, ExcelRecentFileType.Id, ExcelWorkbookType.Id)
        End Sub

        ''' <summary>
        ''' Applies only when the previous step's result carries the recent-file type id. If
        ''' accessor.prev or its result is Nothing, the member access throws a
        ''' NullReferenceException instead of returning False.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRecentFileType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Reads the live object from the previous result, opens it, and records the wrapped
        ''' workbook on the accessor. Any parameters the script supplied are ignored.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                         ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim excelrecentfile As Object = accessor.prev.result.Obj
            ' The variable is typed Object, so Open is bound by name at run time and needs Option
            ' Strict Off. If the object has no member named Open, VB raises a
            ' MissingMemberException and the accessor is left unresolved.
            Dim obj As Object = excelrecentfile.Open
            ' Wrapping tags the raw return value with the workbook type id, which lets a later
            ' step's CanHandle select it, much as this class checks prev.result.TypeId.
            accessor.result = ExcelWorkbookType.Result(obj)
            ' Marks the element resolved only after the result is stored. An exception from Open
            ' or Result therefore leaves resolved untouched.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' Handles Open on a workbooks collection subject and forwards between one and fifteen script
    ''' arguments to it positionally. The base constructor receives the action key "workbooks" with
    ''' the workbooks subject type id and the workbook result type id.
    ''' </summary>
    Public Class action_workbooks_open
        Inherits ElementResolverAction


        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbooks", attributes, ExcelWorkbooksType.Id, ExcelWorkbookType.Id)
        End Sub

        ''' <summary>
        ''' Applies only when the previous result carries the workbooks type id, and it ignores how
        ''' many parameters were supplied. A call with zero or more than fifteen parameters still
        ''' passes this check and is then left unresolved by Execute.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorkbooksType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Selects the branch from the HasNParams flags and calls Open with exactly that many
        ''' arguments, so the callee receives a positional list rather than named arguments. For
        ''' example, with three parameters the Has3Params branch parses param1, param2 and param3 in
        ''' order and calls Open(p1, p2, p3), and param4 to param15 are never read.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, _
                         ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The ElseIf chain tests the counts from 1 upward and runs only the first branch whose
            ' flag is True. Every branch repeats the same pattern: read Obj, parse each argument,
            ' call Open, wrap the result, and set resolved.
            If accessor.Has1Params Then
                ' The subject object is reread inside each branch instead of once before the If,
                ' so a count that matches no branch never touches accessor.prev.result.Obj.
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                ' Each script argument passes through ScriptUtils.ParseAccessorParam before the
                ' call, and the arguments are parsed from first to last. If parsing any argument
                ' throws, Open is never invoked for that element.
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                ' Open is late-bound on an Object, so the run time matches it by name and argument
                ' count. An object without a compatible Open raises a MissingMemberException at
                ' this point.
                Dim obj As Object = excelworkbooks.Open(param1)
                ' Every branch stores its result through ExcelWorkbookType.Result, which matches
                ' the single id that ResultTypeIds declares.
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim obj As Object = excelworkbooks.Open(param1, param2)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has6Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                ' Six arguments reach Open in the positions declared in InitializeMetadata,
                ' Filename through Editable, which is what keeps the declared names meaningful for
                ' each count.
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has7Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has8Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7, param8)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has9Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7, param8, param9)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has10Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has11Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                ' Eleven arguments run from Filename through Converter. Anything after the
                ' eleventh position is never sent, even if the accessor happens to hold more
                ' values.
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has12Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has13Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has14Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            ElseIf accessor.Has15Params Then
                Dim excelworkbooks As Object = accessor.prev.result.Obj
                Dim param1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param6 As Object = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param7 As Object = ScriptUtils.ParseAccessorParam(accessor.param7)
                Dim param8 As Object = ScriptUtils.ParseAccessorParam(accessor.param8)
                Dim param9 As Object = ScriptUtils.ParseAccessorParam(accessor.param9)
                Dim param10 As Object = ScriptUtils.ParseAccessorParam(accessor.param10)
                Dim param11 As Object = ScriptUtils.ParseAccessorParam(accessor.param11)
                Dim param12 As Object = ScriptUtils.ParseAccessorParam(accessor.param12)
                Dim param13 As Object = ScriptUtils.ParseAccessorParam(accessor.param13)
                Dim param14 As Object = ScriptUtils.ParseAccessorParam(accessor.param14)
                Dim param15 As Object = ScriptUtils.ParseAccessorParam(accessor.param15)
                ' Fifteen is the largest count handled, and it uses every parameter declared in
                ' InitializeMetadata, ending at CorruptLoad. Supporting a sixteenth argument would
                ' need both a new ElseIf branch here and a new Add call there.
                Dim obj As Object = excelworkbooks.Open(param1, param2, param3, param4, param5, param6, param7, param8, param9, param10, param11, param12, param13, param14, param15)
                accessor.result = ExcelWorkbookType.Result(obj)
                accessor.resolved = True
            End If
            ' If no HasNParams flag is True, no branch runs. In that case resolved is not set
            ' here, and the method returns whatever accessor.result already held, which may be
            ' Nothing.
            Return accessor.result
        End Function

    End Class

End Class
