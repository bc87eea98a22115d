' Exposes the Excel Range member EditionOptions to the script engine as a resolver named
' "EditionOptions". InitializeMetadata registers a single action that declares seven parameters.
' The engine uses CanHandle to offer that action only when the previous element in an access chain
' produced an Excel range. Execute then forwards two to seven parsed arguments to the live range
' object and wraps whatever comes back as a generic object result. The shared Id and the instance
' TypeId return the same string, so lookups by type and by instance agree.
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes this class under the IElementResolver contract, so a
''' composition container can find it without any explicit registration code.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class EditionOptionsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Builds the action list that the base class stores in _actions. Parameters are added in the
    ''' same order that Excel's EditionOptions expects its positional arguments, and Execute passes
    ''' them in that order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act As action_range_editionoptions
        Dim param As ElementResolverParameter

        act = New action_range_editionoptions(ResolverActionAttributes.None)
        ' Every parameter is created with False as its third argument. The first two are typed as
        ' Excel enumerations, and the rest accept any object.
        param = New ElementResolverParameter("Type", ExcelXlEditionTypeType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("Option", ExcelXlEditionOptionsOptionType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("Name", ObjectType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("Reference", ObjectType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("Appearance", ExcelXlPictureAppearanceType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("ChartSize", ExcelXlPictureAppearanceType.Id, False)
        act.Add(param)
        param = New ElementResolverParameter("Format", ObjectType.Id, False)
        act.Add(param)
        ' Registering the action is the last step, so it joins _actions only after all seven
        ' parameters have been added.
        Me._actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "EditionOptions"
        End Get
    End Property

    ''' <summary>
    ''' Declares that this resolver applies to range subjects. CanHandle repeats the same check at
    ''' run time against the actual previous result.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base class's Id, so the resolver type can be identified without an
    ''' instance. TypeId returns this value for instances.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.editionoptions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "editionoptions"
        End Get
    End Property

    ''' <summary>
    ''' The action object that actually performs the call. It is nested in the resolver so that each
    ''' resolver carries its own implementation.
    ''' </summary>
    Public Class action_range_editionoptions
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Passes the subject type (range) and the result type (object) to the base action,
            ' matching SubjectTypeIds and ResultTypeIds above.
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Reads accessor.prev without checking it, so it relies on the engine calling this
            ' only for an element that has a predecessor with a result.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The first HasNParams check that returns true picks the branch, and each branch
            ' parses exactly that many accessor parameters. For example, a call with three
            ' arguments takes the Has3Params branch and invokes EditionOptions with three values.
            If accessor.Has2Params() Then
                Dim obj_0_1 As Object = accessor.prev.result.Obj
                Dim param_0_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_0_2 = ScriptUtils.ParseAccessorParam(accessor.param2)

                ' obj_0_1 is declared As Object, so EditionOptions is resolved by Visual Basic
                ' late binding at run time. If the object has no such member, the call fails with
                ' a runtime exception.
                Dim value = obj_0_1.EditionOptions(param_0_1, param_0_2)

                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has3Params() Then
                Dim obj_0_1 As Object = accessor.prev.result.Obj
                Dim param_0_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_0_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_0_3 = ScriptUtils.ParseAccessorParam(accessor.param3)

                Dim value = obj_0_1.EditionOptions(param_0_1, param_0_2, param_0_3)

                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has4Params() Then
                Dim obj_0_1 As Object = accessor.prev.result.Obj
                Dim param_0_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_0_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_0_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param_0_4 = ScriptUtils.ParseAccessorParam(accessor.param4)

                Dim value = obj_0_1.EditionOptions(param_0_1, param_0_2, param_0_3, param_0_4)

                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has5Params() Then
                Dim obj_0_1 As Object = accessor.prev.result.Obj
                Dim param_0_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_0_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_0_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param_0_4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param_0_5 = ScriptUtils.ParseAccessorParam(accessor.param5)

                Dim value = obj_0_1.EditionOptions(param_0_1, param_0_2, param_0_3, param_0_4, param_0_5)

                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has6Params() Then
                Dim obj_0_1 As Object = accessor.prev.result.Obj
                Dim param_0_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_0_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_0_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param_0_4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param_0_5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param_0_6 = ScriptUtils.ParseAccessorParam(accessor.param6)

                Dim value = obj_0_1.EditionOptions(param_0_1, param_0_2, param_0_3, param_0_4, param_0_5, param_0_6)

                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            ElseIf accessor.Has7Params() Then
                Dim obj_0_1 As Object = accessor.prev.result.Obj
                Dim param_0_1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param_0_2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param_0_3 = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim param_0_4 = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim param_0_5 = ScriptUtils.ParseAccessorParam(accessor.param5)
                Dim param_0_6 = ScriptUtils.ParseAccessorParam(accessor.param6)
                Dim param_0_7 = ScriptUtils.ParseAccessorParam(accessor.param7)

                Dim value = obj_0_1.EditionOptions(param_0_1, param_0_2, param_0_3, param_0_4, param_0_5, param_0_6, param_0_7)

                accessor.result = ObjectType.Result(value)
                accessor.resolved = True
            End If
            ' When none of the branches match, for example with zero or one parameter, resolved is
            ' not set. The method then returns whatever accessor.result already held.
            Return accessor.result
        End Function
    End Class

End Class
