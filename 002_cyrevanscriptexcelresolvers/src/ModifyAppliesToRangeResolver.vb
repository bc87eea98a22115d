' Lets scripts change the cell range that a conditional-formatting element applies to; the class
' is exported to MEF composition as an IElementResolver. InitializeMetadata builds seven actions,
' one per subject type listed in SubjectTypeIds. Each takes a single "Range" parameter of
' ExcelRangeType and is added to the inherited _actions collection. At resolution, an action's
' CanHandle compares the TypeId of the previous accessor's result with its own subject id. Execute
' then parses param1, calls ModifyAppliesToRange on that result's object and marks the accessor
' resolved with an empty result. The nested action classes differ only in their name and subject
' type id.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The Export attribute is what makes this resolver discoverable through MEF composition under the
''' IElementResolver contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class ModifyAppliesToRangeResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ModifyAppliesToRange"
        End Get
    End Property
    ''' <summary>
    ''' The ids are joined with commas and no spaces. Each id here has one matching action in
    ''' InitializeMetadata, so supporting another element type means changing both places.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAboveAverageType.Id & "," &
                ExcelColorScaleType.Id & "," &
                ExcelDatabarType.Id & "," &
                ExcelFormatConditionType.Id & "," &
                ExcelIconSetConditionType.Id & "," &
                ExcelTop10Type.Id & "," &
                ExcelUniqueValuesType.Id
        End Get
    End Property
    ''' <summary>
    ''' Every action returns EmptyType, so the call yields no value that a script could chain
    ''' further accessors onto.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' This shared id lets other code refer to the resolver without an instance, and TypeId returns
    ''' the same value.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.modifyappliestorange"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "modifyappliestorange"
        End Get
    End Property

    ''' <summary>
    ''' All seven blocks follow one pattern: construct the action with a zero attributes value,
    ''' declare its single "Range" parameter, then add the result of ToImmutable to _actions.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        With New action_aboveaverage_modifyappliestorange(CType(0, ResolverActionAttributes))
            .Add(New ElementResolverParameter("Range", ExcelRangeType.Id, False))
            ' The parameter is added before ToImmutable is called, so the stored action already
            ' carries its "Range" declaration.
            _actions.Add(.ToImmutable())
        End With
        With New action_colorscale_modifyappliestorange(CType(0, ResolverActionAttributes))
            .Add(New ElementResolverParameter("Range", ExcelRangeType.Id, False))
            _actions.Add(.ToImmutable())
        End With
        With New action_databar_modifyappliestorange(CType(0, ResolverActionAttributes))
            .Add(New ElementResolverParameter("Range", ExcelRangeType.Id, False))
            _actions.Add(.ToImmutable())
        End With
        With New action_formatcondition_modifyappliestorange(CType(0, ResolverActionAttributes))
            .Add(New ElementResolverParameter("Range", ExcelRangeType.Id, False))
            _actions.Add(.ToImmutable())
        End With
        With New action_iconsetcondition_modifyappliestorange(CType(0, ResolverActionAttributes))
            .Add(New ElementResolverParameter("Range", ExcelRangeType.Id, False))
            _actions.Add(.ToImmutable())
        End With
        With New action_top10_modifyappliestorange(CType(0, ResolverActionAttributes))
            .Add(New ElementResolverParameter("Range", ExcelRangeType.Id, False))
            _actions.Add(.ToImmutable())
        End With
        With New action_uniquevalues_modifyappliestorange(CType(0, ResolverActionAttributes))
            .Add(New ElementResolverParameter("Range", ExcelRangeType.Id, False))
            _actions.Add(.ToImmutable())
        End With
    End Sub

    ''' <summary>
    ''' Handles above-average elements. The remaining nested classes repeat this body with a
    ''' different name and subject type.
    ''' </summary>
    Public Class action_aboveaverage_modifyappliestorange
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor receives the action name, the attributes, the subject type id
            ' it operates on and the result type id it produces.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' This returns true only when the preceding accessor produced an ExcelAboveAverageType
        ''' result. For example, a colorscale element yields false here and is matched by
        ''' action_colorscale_modifyappliestorange instead.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelAboveAverageType.Id) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The element comes from the previous accessor in the chain, and the new range comes from
        ''' this accessor's first argument.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim element = accessor.prev.result.Obj
            ' param1 corresponds to the single "Range" parameter declared in InitializeMetadata.
            ' ScriptUtils.ParseAccessorParam turns it into the value passed to
            ' ModifyAppliesToRange.
            Dim range = ScriptUtils.ParseAccessorParam(accessor.param1)

            ' The element is modified in place; nothing from this call is kept or returned.
            element.ModifyAppliesToRange(range)

            ' The accessor's result is set to EmptyType and its resolved flag is raised, so the
            ' caller sees the step as handled. The same result object is also returned.
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' This is the color-scale variant; it matches only ExcelColorScaleType results.
    ''' </summary>
    Public Class action_colorscale_modifyappliestorange
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, EmptyType.Id)
        End Sub
        ''' <summary>
        ''' This is the same type check as the above-average action, against ExcelColorScaleType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelColorScaleType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim element = accessor.prev.result.Obj
            Dim range = ScriptUtils.ParseAccessorParam(accessor.param1)

            element.ModifyAppliesToRange(range)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' This is the data-bar variant; it matches only ExcelDatabarType results and otherwise behaves
    ''' like the above-average action.
    ''' </summary>
    Public Class action_databar_modifyappliestorange
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelDatabarType.Id) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' This follows the same steps as the other Execute methods: read the previous result's
        ''' object, parse param1, apply the range and return an empty resolved result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim element = accessor.prev.result.Obj
            Dim range = ScriptUtils.ParseAccessorParam(accessor.param1)

            element.ModifyAppliesToRange(range)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' This is the general format-condition variant; it is selected only when the previous result's
    ''' TypeId is ExcelFormatConditionType.Id.
    ''' </summary>
    Public Class action_formatcondition_modifyappliestorange
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelFormatConditionType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim element = accessor.prev.result.Obj
            Dim range = ScriptUtils.ParseAccessorParam(accessor.param1)

            element.ModifyAppliesToRange(range)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' This is the icon-set variant; it matches only ExcelIconSetConditionType results.
    ''' </summary>
    Public Class action_iconsetcondition_modifyappliestorange
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelIconSetConditionType.Id) Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim element = accessor.prev.result.Obj
            Dim range = ScriptUtils.ParseAccessorParam(accessor.param1)

            element.ModifyAppliesToRange(range)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' This is the top-10 variant; it matches only ExcelTop10Type results.
    ''' </summary>
    Public Class action_top10_modifyappliestorange
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelTop10Type.Id) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' The range parsing and in-place update are the same as in the other variants, so any
        ''' change to parameter handling has to be repeated in all seven classes.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim element = accessor.prev.result.Obj
            Dim range = ScriptUtils.ParseAccessorParam(accessor.param1)

            element.ModifyAppliesToRange(range)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    ''' <summary>
    ''' This is the unique-values variant; it matches only ExcelUniqueValuesType results.
    ''' </summary>
    Public Class action_uniquevalues_modifyappliestorange
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If (accessor.prev.result.TypeId = ExcelUniqueValuesType.Id) Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' As in every variant, the accessor ends resolved with an EmptyType result, in line with
        ''' ResultTypeIds.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim element = accessor.prev.result.Obj
            Dim range = ScriptUtils.ParseAccessorParam(accessor.param1)

            element.ModifyAppliesToRange(range)

            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

End Class
