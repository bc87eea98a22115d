' Adds one script step, SetFirstPriority, that works on seven subject types: above-average, color
' scale, data bar, format condition, icon set condition, top-10 and unique-values objects.
' InitializeMetadata registers one action per subject type in _actions. Each action's CanHandle
' accepts a previous result only when it carries that action's own type id. Each Execute calls
' SetFirstPriority late-bound on the wrapped object, with no arguments, and stores an empty
' result. The actions keep no state of their own and work only through the accessor handed to
' them.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class SetFirstPriorityResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' None of the seven actions gets a parameter, because SetFirstPriority is called without
        ' arguments. The actions differ only in the subject type id they accept.
        Dim action_aboveaverage_setfirstpriority = New action_aboveaverage_setfirstpriority(ResolverActionAttributes.None)
        _actions.Add(action_aboveaverage_setfirstpriority)
        Dim action_colorscale_setfirstpriority = New action_colorscale_setfirstpriority(ResolverActionAttributes.None)
        _actions.Add(action_colorscale_setfirstpriority)
        Dim action_databar_setfirstpriority = New action_databar_setfirstpriority(ResolverActionAttributes.None)
        _actions.Add(action_databar_setfirstpriority)
        Dim action_formatcondition_setfirstpriority = New action_formatcondition_setfirstpriority(ResolverActionAttributes.None)
        _actions.Add(action_formatcondition_setfirstpriority)
        Dim action_iconsetcondition_setfirstpriority = New action_iconsetcondition_setfirstpriority(ResolverActionAttributes.None)
        _actions.Add(action_iconsetcondition_setfirstpriority)
        Dim action_top10_setfirstpriority = New action_top10_setfirstpriority(ResolverActionAttributes.None)
        _actions.Add(action_top10_setfirstpriority)
        Dim action_uniquevalues_setfirstpriority = New action_uniquevalues_setfirstpriority(ResolverActionAttributes.None)
        _actions.Add(action_uniquevalues_setfirstpriority)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SetFirstPriority"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Joins the seven subject ids with commas, in the same order the actions are
            ' registered. If the first two ids were A and B, the string would begin "A,B,".
            Return ExcelAboveAverageType.Id & "," & ExcelColorScaleType.Id & "," & ExcelDatabarType.Id & "," & ExcelFormatConditionType.Id & "," & ExcelIconSetConditionType.Id & "," & ExcelTop10Type.Id & "," & ExcelUniqueValuesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Every action here stores EmptyType.Result, so this one result type id covers all
            ' seven.
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Handles an above-average subject. The constructor passes a subject key, the accepted type
    ''' id, and EmptyType.Id as the result type to the base action.
    ''' </summary>
    Public Class action_aboveaverage_setfirstpriority
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked here; the object itself is not
            ' inspected until Execute.
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' obj is typed Object, so the call below is resolved at run time. A subject without
            ' SetFirstPriority throws rather than failing to compile.
            Dim obj As Object = accessor.prev.result.Obj

            obj.SetFirstPriority()
            ' Both result and resolved are assigned only after SetFirstPriority returns, so if it
            ' throws, this method changes nothing on the accessor.
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a color scale subject and differs from the above-average action only in its type id.
    ''' The constructor and CanHandle use the same id, which keeps the registered subject type and
    ''' the accepted one in step.
    ''' </summary>
    Public Class action_colorscale_setfirstpriority
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' A color scale previous result returns True here; any other type id falls through to
            ' False.
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Late-bound like the other actions, so the wrapped color scale object must expose a
            ' parameterless SetFirstPriority.
            obj.SetFirstPriority()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a data bar subject, keyed "databar" and typed by ExcelDatabarType.Id.
    ''' </summary>
    Public Class action_databar_setfirstpriority
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then Return True
            Return False
        End Function

        ''' <summary>
        ''' Trace for a data bar: CanHandle sees ExcelDatabarType.Id and returns True. Execute then
        ''' reads prev.result.Obj and calls its SetFirstPriority. The accessor ends holding
        ''' EmptyType.Result, with resolved set to True.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            obj.SetFirstPriority()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a format condition subject; its type id appears in both the constructor and
    ''' CanHandle.
    ''' </summary>
    Public Class action_formatcondition_setfirstpriority
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose type id is ExcelFormatConditionType.Id.
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            obj.SetFirstPriority()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles an icon set condition subject, following the same pattern as the other six actions.
    ''' </summary>
    Public Class action_iconsetcondition_setfirstpriority
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Rejects any previous result whose type id is not ExcelIconSetConditionType.Id.
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            obj.SetFirstPriority()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a top-10 subject, with type id ExcelTop10Type.Id.
    ''' </summary>
    Public Class action_top10_setfirstpriority
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' Takes no parameters, so accessor.param1 is never read in this action.
            obj.SetFirstPriority()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Handles a unique-values subject and is the last action registered, matching its place at the
    ''' end of SubjectTypeIds.
    ''' </summary>
    Public Class action_uniquevalues_setfirstpriority
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As [Scope], ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj As Object = accessor.prev.result.Obj

            ' The same late-bound, argument-free call as in the other six actions.
            obj.SetFirstPriority()
            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Returns the shared Id, so the instance property and the static lookup both give
    ''' "excel.setfirstpriority".
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.setfirstpriority"
        End Get
    End Property

    ''' <summary>
    ''' The image key is the lower-case step name, the same as the suffix of Id.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "setfirstpriority"
        End Get
    End Property

End Class
