' Exposes five Excel object-model calls to the script engine as MEF-exported element resolvers:
' GetSaveAsFilename, GetWorkflowTasks, GetWorkflowTemplates, Glow and Goto. Each resolver's
' InitializeMetadata builds one or more nested action objects, each tied to a subject type id and
' a result type id, and for some calls a list of named parameters. When a script runs, an action's
' CanHandle accepts the call only if the previous accessor's result has the action's subject type
' id. Execute then takes the wrapped object from that previous result and calls the Excel member
' late-bound on it. It stores the wrapped return value in accessor.result and sets
' accessor.resolved; Goto instead passes the previous result through unchanged.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports cyrevan.script.excel

'##############################################################################
'###   Application.GetSaveAsFilename([InitialFilename], [FileFilter], 
'###        [FilterIndex], [Title], [ButtonText], [MultiSelect])
'### Return value is ObjectType
<Export(GetType(IElementResolver))>
Public Class GetSaveAsFilenameResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers one action with five parameters, all typed as ObjectType. They are added in the
    ''' same positional order that Execute forwards p1 to p5, and Execute forwards at most five
    ''' arguments, matching the five declared here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_application_getsaveasfilename =
            New action_application_getsaveasfilename(ResolverActionAttributes.None)
        Dim param1 As ElementResolverParameter = New ElementResolverParameter("InitialFilename", Common.ObjectType.Id, False)
        action.Add(param1)
        Dim param2 As ElementResolverParameter = New ElementResolverParameter("FileFilter", Common.ObjectType.Id, False)
        action.Add(param2)
        Dim param3 As ElementResolverParameter = New ElementResolverParameter("FilterIndex", Common.ObjectType.Id, False)
        action.Add(param3)
        Dim param4 As ElementResolverParameter = New ElementResolverParameter("Title", Common.ObjectType.Id, False)
        action.Add(param4)
        Dim param5 As ElementResolverParameter = New ElementResolverParameter("ButtonText", Common.ObjectType.Id, False)
        action.Add(param5)
        ' The configured action goes into the inherited _actions list, which holds this resolver's
        ' actions.
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetSaveAsFilename"
        End Get
    End Property

    ''' <summary>
    ''' The call applies only to an Excel Application value; the action's CanHandle enforces the
    ''' same type id at run time.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    ''' <summary>
    ''' Excel's GetSaveAsFilename gives back either the chosen name or False when the dialog is
    ''' cancelled, so the result is declared as the generic ObjectType rather than a string type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return Common.ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base class's shared Id, so this resolver has its own key; TypeId returns
    ''' the same value, so instance and shared lookups agree.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.getsaveasfilename"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getsaveasfilename"
        End Get
    End Property

    '##############################################################################
    '###   Application.GetSaveAsFilename([InitialFilename], [FileFilter], 
    '###        [FilterIndex], [Title], [ButtonText], [MultiSelect])
    Public Class action_application_getsaveasfilename
        Inherits Common.ElementResolverAction

        ''' <summary>
        ''' The base constructor receives a label, the attributes, the subject type id and the
        ''' result type id, the same pair the outer resolver declares.
        ''' </summary>
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, _
                        ExcelApplicationType.Id, Common.ObjectType.Id)
        End Sub

        ''' <summary>
        ''' Only the previous result's type id is tested here; the number of supplied parameters is
        ''' not checked, so that is left to Execute's branches.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            ' The branch is chosen by how many parameters the script supplied, and only those are
            ' passed positionally, so Excel applies its own defaults for the trailing ones left
            ' out. For example, with two script arguments the call becomes GetSaveAsFilename(p1,
            ' p2), and FilterIndex, Title and ButtonText are omitted. With six or more arguments
            ' no branch matches, resolved is not set here, and whatever accessor.result already
            ' holds is returned.
            If accessor.Has0Params Then
                ' The previous accessor's result wraps the Application object, and Obj() hands
                ' back that underlying object.
                Dim sp As Object = accessor.prev.result.Obj()
                ' sp is typed Object, so the method is bound late at run time by name. A member
                ' that is missing or has a wrong argument count fails only when this line runs.
                Dim var As Object = sp.GetSaveAsFilename()
                ' The raw return value is wrapped as an ObjectType result whether it is a file
                ' name or the cancel value.
                accessor.result = ObjectType.Result(var)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim sp As Object = accessor.prev.result.Obj()
                ' Each raw accessor parameter is passed through ScriptUtils.ParseAccessorParam
                ' before it reaches Excel. Every later branch repeats this for each of its
                ' parameters.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim var As Object = sp.GetSaveAsFilename(p1)
                accessor.result = ObjectType.Result(var)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim sp As Object = accessor.prev.result.Obj()
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim var As Object = sp.GetSaveAsFilename(p1, p2)
                accessor.result = ObjectType.Result(var)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim sp As Object = accessor.prev.result.Obj()
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim var As Object = sp.GetSaveAsFilename(p1, p2, p3)
                accessor.result = ObjectType.Result(var)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim sp As Object = accessor.prev.result.Obj()
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim var As Object = sp.GetSaveAsFilename(p1, p2, p3, p4)
                accessor.result = ObjectType.Result(var)
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim sp As Object = accessor.prev.result.Obj()
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim p3 As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim p4 As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim p5 As Object = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim var As Object = sp.GetSaveAsFilename(p1, p2, p3, p4, p5)
                accessor.result = ObjectType.Result(var)
                accessor.resolved = True
            End If
            ' The value set by whichever branch ran is returned, and it is also left on the
            ' accessor for the next step in the chain.
            Return accessor.result
        End Function

    End Class

End Class

'##############################################################################
'###   Workbook.GetWorkflowTasks()
'### Return value is OfficeWorkflowTasksType
<Export(GetType(IElementResolver))>
Public Class GetWorkflowTasksResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers a single action with no parameters, because Workbook.GetWorkflowTasks takes no
    ''' arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_workbook_getworkflowtasks =
            New action_workbook_getworkflowtasks(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetWorkflowTasks"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Only an Excel Workbook value is accepted as the subject of this call.
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeWorkflowTasksType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.getworkflowtasks"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getworkflowtasks"
        End Get
    End Property

    '##############################################################################
    '####  Workbook.GetWorkflowTasks 
    Public Class action_workbook_getworkflowtasks
        Inherits Common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, _
                        ExcelWorkbookType.Id, OfficeWorkflowTasksType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            ' The action accepts the call only when the previous result is an Excel Workbook; any
            ' other type id is declined.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Any parameters on the accessor are not read. The workbook's method is always called with
        ''' no arguments.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            Dim sp As Object = accessor.prev.result.Obj()
            Dim var As Object = sp.GetWorkflowTasks()
            ' The return value is wrapped as an Office workflow tasks result, matching the
            ' declared ResultTypeIds, so later accessors can resolve members of that type.
            accessor.result = OfficeWorkflowTasksType.Result(var)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'##############################################################################
'###   Workbook.GetWorkflowTemplates()
'### Return value is OfficeWorkflowTemplatesType
<Export(GetType(IElementResolver))>
Public Class GetWorkflowTemplatesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' As with GetWorkflowTasks, a single parameterless action is registered for a Workbook
    ''' subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_workbook_getworkflowtemplates =
            New action_workbook_getworkflowtemplates(ResolverActionAttributes.None)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "GetWorkflowTemplates"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeWorkflowTemplatesType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.getworkflowtemplates"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "getworkflowtemplates"
        End Get
    End Property

    '##############################################################################
    '####  Workbook.GetWorkflowTemplates 
    Public Class action_workbook_getworkflowtemplates
        Inherits Common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbook", attributes, _
                        ExcelWorkbookType.Id, OfficeWorkflowTemplatesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            ' The action accepts the call only when the previous result is an Excel Workbook.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The method is called late-bound with no arguments, and the return value is wrapped as an
        ''' Office workflow templates result. Any parameters given in the script are not read.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            Dim sp As Object = accessor.prev.result.Obj()
            Dim var As Object = sp.GetWorkflowTemplates()
            accessor.result = OfficeWorkflowTemplatesType.Result(var)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class

'##############################################################################
'###   ChartFormat.Glow(), Shape.Glow(), ShapeRange.Glow()
'### Return value is OfficeGlowFormatType
<Export(GetType(IElementResolver))>
Public Class GlowResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers three actions, one each for ChartFormat, Shape and ShapeRange subjects. Their
    ''' CanHandle checks test three different type ids, so at most one of them accepts any given
    ''' previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action1 As action_chartformat_glow =
            New action_chartformat_glow(ResolverActionAttributes.None)
        Me._actions.Add(action1)
        Dim action2 As action_shape_glow =
            New action_shape_glow(ResolverActionAttributes.None)
        Me._actions.Add(action2)
        Dim action3 As action_shaperange_glow =
            New action_shaperange_glow(ResolverActionAttributes.None)
        Me._actions.Add(action3)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Glow"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids are joined into one comma-separated string, one entry per registered
            ' action.
            Return ExcelChartFormatType.Id & "," & _
                    ExcelShapeType.Id & "," & ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' All three actions produce the same Office glow format result, so one result type id
            ' covers the whole resolver.
            Return OfficeGlowFormatType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.glow"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "glow"
        End Get
    End Property

    '##############################################################################
    '####  ChartFormat.Glow()
    Public Class action_chartformat_glow
        Inherits Common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "chartformat" label and the ChartFormat subject id tell this action apart from
            ' its two siblings, which share the same result type.
            MyBase.New("chartformat", attributes, _
                        ExcelChartFormatType.Id, OfficeGlowFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The Glow member is read late-bound from the chart format object and then wrapped as a
        ''' glow format result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            Dim sp As Object = accessor.prev.result.Obj()
            Dim var As Object = sp.Glow()
            accessor.result = OfficeGlowFormatType.Result(var)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '##############################################################################
    '####  Shape.Glow()
    Public Class action_shape_glow
        Inherits Common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is bound to the Shape subject type id and produces the shared glow format
            ' result type.
            MyBase.New("shape", attributes, _
                        ExcelShapeType.Id, OfficeGlowFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' The body is the same as the ChartFormat action; only the subject type that CanHandle
        ''' accepts differs.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            Dim sp As Object = accessor.prev.result.Obj()
            Dim var As Object = sp.Glow()
            accessor.result = OfficeGlowFormatType.Result(var)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    '##############################################################################
    '####  ShapeRange.Glow()
    Public Class action_shaperange_glow
        Inherits Common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The action is bound to the ShapeRange subject type id, the third entry in
            ' SubjectTypeIds.
            MyBase.New("shaperange", attributes, _
                        ExcelShapeRangeType.Id, OfficeGlowFormatType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Glow is read from the shape range object as a whole, and its return value is wrapped as
        ''' a glow format result.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            Dim sp As Object = accessor.prev.result.Obj()
            Dim var As Object = sp.Glow()
            accessor.result = OfficeGlowFormatType.Result(var)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

'##############################################################################
'###   Application.Goto([Reference], [Scroll])
'### Return previous accessor's result Application
<Export(GetType(IElementResolver))>
Public Class GotoResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the Reference and Scroll parameters in the same positional order that Execute
    ''' passes them to Goto.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As action_application_goto =
            New action_application_goto(ResolverActionAttributes.None)
        Dim param1 As ElementResolverParameter = New ElementResolverParameter("Reference", Common.ObjectType.Id, False)
        action.Add(param1)
        Dim param2 As ElementResolverParameter = New ElementResolverParameter("Scroll", Common.ObjectType.Id, False)
        action.Add(param2)
        Me._actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Goto"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    ''' <summary>
    ''' The declared result type is EmptyType, yet Execute passes on the previous Application
    ''' result, so what flows to the next accessor is the Application value.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return Common.EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.goto"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "goto"
        End Get
    End Property

    '##############################################################################
    '###   Application.Goto([Reference], [Scroll])
    Public Class action_application_goto
        Inherits Common.ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The result type id given to the base is EmptyType, the same as the outer resolver's
            ' ResultTypeIds.
            MyBase.New("application", attributes, _
                        ExcelApplicationType.Id, Common.EmptyType.Id)
        End Sub

        ''' <summary>
        ''' The action accepts the call only when the previous result is an Excel Application.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As Common.IElementResolver, ByVal scope As Common.Scope, ByVal context As Common.ElementContext, ByVal accessor As Common.ElementAccessor) As Object
            ' The branch is chosen by the number of script arguments, and omitted trailing ones
            ' are left to Excel's defaults. For example, with one argument the call is
            ' Goto(Reference) and Scroll is omitted. With three or more arguments no branch
            ' matches, and the accessor's existing result is returned without resolved being set.
            If accessor.Has0Params Then
                Dim sp As Object = accessor.prev.result.Obj()
                ' Goto is called only for its effect, and its return value, if any, is discarded.
                sp.Goto()
                ' The previous accessor's Application result is reused, so a script can chain
                ' further members onto the same Application after Goto.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim sp As Object = accessor.prev.result.Obj()
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                sp.Goto(p1)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim sp As Object = accessor.prev.result.Obj()
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim p2 As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                ' Both parsed arguments are forwarded in order, so p1 reaches Reference and p2
                ' reaches Scroll.
                sp.Goto(p1, p2)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            ' The returned value is the Application result passed through by whichever branch ran.
            Return accessor.result
        End Function

    End Class

End Class
