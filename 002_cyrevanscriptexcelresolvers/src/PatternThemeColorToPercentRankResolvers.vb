' Exposes eight Excel members to the cyrevan script engine, one resolver class per member:
' interior pattern colour settings, icon set and data bar settings, and the worksheet functions
' Pearson, Percentile and PercentRank. Each resolver is exported under the IElementResolver
' contract, builds one nested action in InitializeMetadata and stores it in the inherited _actions
' list. Its properties report a display name, the type id of the object it applies to, the type id
' of the value it yields, and an image key. When a script runs, the action's CanHandle compares
' the type id of the previous result in the chain with the expected subject. Execute then reads
' accessor.prev.result.Obj, writes a property, reads it or calls a function on it, stores the
' wrapped value in accessor.result and sets accessor.resolved. After an assignment, the property
' resolvers hand back the previous result, so the chain stays on the same interior, icon set
' condition or data bar.
Imports cyrevan.script.common

''' <summary>
''' The resolver is discovered through composition under the IElementResolver contract, so this
''' attribute is what puts the class among the resolvers the engine can select.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PatternThemeColorResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    ''' <summary>
    ''' Composition creates the resolver through this parameterless constructor, which only runs the
    ''' base constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Registers the single action this resolver offers. Because no ElementResolverParameter is
    ''' added, the action carries no declared arguments and serves as a plain property read or
    ''' assignment.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '--------------------------------------------------
        Dim action1 As New action_interior_patternthemecolor(cyrevan.script.common.ResolverActionAttributes.None)
        ' Built with ResolverActionAttributes.None and appended to the inherited _actions list,
        ' which is the only place the action is recorded.
        _actions.Add(action1)

    End Sub

    ''' <summary>
    ''' Name matches the property that Execute reads and writes on the interior object, so a rename
    ''' here should keep both in step.
    ''' </summary>
    Public Overrides ReadOnly Property Name As String
        Get
            Return "PatternThemeColor"
        End Get
    End Property

    ''' <summary>
    ''' The subject type id must be the same ExcelInteriorType.Id that CanHandle tests below,
    ''' otherwise the reported metadata and the run-time check would disagree.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelInteriorType.Id
        End Get
    End Property

    ''' <summary>
    ''' The getter wraps whatever the property returns without converting it, so the result is
    ''' declared as the generic ObjectType.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so other code can name this resolver without an instance; TypeId returns the same
    ''' string from an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.patternthemecolor"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' Lowercase key equal to the part of Id after "excel.".
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "patternthemecolor"
        End Get
    End Property

    ''' <summary>
    ''' The nested action does the actual reading and writing for the resolver. Its base constructor
    ''' receives the label "interior", the attributes, and the same subject and result type ids the
    ''' outer resolver reports.
    ''' </summary>
    Public Class action_interior_patternthemecolor
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ObjectType.Id)

        End Sub

        ''' <summary>
        ''' CanHandle looks only at the type id of the previous link's result; resolver, scope and
        ''' context are not consulted. A previous result of ExcelInteriorType is accepted, and any
        ''' other type id returns False.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Execute branches on accessor.isSettingValue, and both branches set accessor.resolved to
        ''' True before the result is returned.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object

            If accessor.isSettingValue Then

                ' The incoming value is taken as AnyVal, passed through ScriptUtils.UndoubleQuotes
                ' and held in a String, so the property is assigned a String rather than the
                ' original typed value.
                Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.PatternThemeColor = newValue

                ' After an assignment the result is the previous link's result, not the new value,
                ' so a following step in the chain still works on the same interior object.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj = accessor.prev.result.Obj
                Dim objres = obj.PatternThemeColor

                ' The read value is wrapped as an ObjectType result, matching ResultTypeIds.
                accessor.result = ObjectType.Result(objres)
                accessor.resolved = True

            End If

            ' Returns the same object just stored in accessor.result, so a caller can use either
            ' the return value or the accessor.
            Return accessor.result
        End Function

    End Class

End Class


'***********************************************************************
'***********************************************************************
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PatternTintAndShadeResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    ''' <summary>
    ''' Same layout as PatternThemeColorResolver, applied instead to the interior's
    ''' PatternTintAndShade property, with its own name, id and image key.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        '--------------------------------------------------
        Dim action1 As New action_interior_patterntintandshade(cyrevan.script.common.ResolverActionAttributes.None)
        ' One action with no declared parameters, so this member is only read or assigned and
        ' never called with arguments.
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PatternTintAndShade"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Must stay equal to the type id tested in CanHandle of the nested action.
            Return ExcelInteriorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The tint value is returned unconverted, hence the generic ObjectType result.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.patterntintandshade"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "patterntintandshade"
        End Get
    End Property


    Public Class action_interior_patterntintandshade
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("interior", attributes, ExcelInteriorType.Id, ObjectType.Id)

        End Sub

        ''' <summary>
        ''' Accepts the previous result only when its type id is ExcelInteriorType.Id.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelInteriorType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object

            If accessor.isSettingValue Then

                ' The value is converted to a String, the same way as the theme colour resolver,
                ' before it is written to PatternTintAndShade.
                Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.PatternTintAndShade = newValue

                ' Returning the previous result keeps the chain on the interior after the
                ' assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj = accessor.prev.result.Obj
                Dim objres = obj.PatternTintAndShade

                ' The read branch wraps PatternTintAndShade as an ObjectType result and marks the
                ' accessor resolved.
                accessor.result = ObjectType.Result(objres)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

End Class

'***********************************************************************
' PEARSON
'***********************************************************************
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PearsonResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    ''' <summary>
    ''' Wraps the worksheet function Pearson. The subject must be an ExcelWorksheetFunctionType
    ''' result, and two arguments are forwarded to it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        '--------------------------------------------------
        Dim action1 As New action_worksheetfunction_pearson(cyrevan.script.common.ResolverActionAttributes.None)
        ' Arg1 and Arg2 are declared in this order, and Execute reads them as accessor.param1 and
        ' accessor.param2, so the order here must match the order of the call.
        Dim param1 As New cyrevan.script.common.ElementResolverParameter("Arg1", ObjectType.Id, False) : action1.Add(param1)
        Dim param2 As New cyrevan.script.common.ElementResolverParameter("Arg2", ObjectType.Id, False) : action1.Add(param2)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Pearson"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the worksheet-function object, not a range or sheet; CanHandle below
            ' checks the same id.
            Return ExcelWorksheetFunctionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declared as DoubleType because Execute wraps the function's return with
            ' DoubleType.Result.
            Return DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.pearson"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "pearson"
        End Get
    End Property

    Public Class action_worksheetfunction_pearson
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)

        End Sub

        ''' <summary>
        ''' Only the type id of the previous result is checked. The number of arguments supplied is
        ''' not examined here.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Execute has no isSettingValue branch, so the function is called whenever the action
        ''' runs.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            ' Each argument goes through ScriptUtils.ParseAccessorParam before the call, so
            ' Pearson receives the parsed values rather than the raw accessor parameters.
            Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

            ' For a script call such as Pearson(a, b), a arrives as param1 and b as param2, and
            ' the two are passed through in that order.
            Dim objres = obj.Pearson(param1, param2)

            ' The function's return is wrapped as a DoubleType result and the accessor is marked
            ' resolved.
            accessor.result = DoubleType.Result(objres)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


'***********************************************************************
' PERCENTILE
'***********************************************************************
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PercentileResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Declares two arguments. The first is generic (ObjectType) and the second is declared as
    ''' DoubleType.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '--------------------------------------------------
        Dim action1 As New action_worksheetfunction_percentile(cyrevan.script.common.ResolverActionAttributes.None)
        Dim param1 As New cyrevan.script.common.ElementResolverParameter("Arg1", ObjectType.Id, False) : action1.Add(param1)
        Dim param2 As New cyrevan.script.common.ElementResolverParameter("Arg2", DoubleType.Id, False) : action1.Add(param2)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Percentile"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Like Pearson, this function is reached from an ExcelWorksheetFunctionType result.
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
            Return "excel.percentile"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "percentile"
        End Get
    End Property

    Public Class action_worksheetfunction_percentile
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Same subject check as the other worksheet-function actions in this file.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Always passes exactly two parsed arguments; there is no branch on argument count or on
        ''' isSettingValue.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object

            Dim obj = accessor.prev.result.Obj
            Dim param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
            Dim param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

            ' param1 and param2 are handed to Percentile in declaration order, Arg1 then Arg2.
            Dim objres = obj.Percentile(param1, param2)

            ' The return value is wrapped as DoubleType, matching ResultTypeIds.
            accessor.result = DoubleType.Result(objres)
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class


'***********************************************************************
'***********************************************************************
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PercentileValuesResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Single parameterless action that reads or assigns PercentileValues on an icon set condition.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '--------------------------------------------------
        Dim action1 As New action_iconsetcondition_percentilevalues(cyrevan.script.common.ResolverActionAttributes.None)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PercentileValues"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject here is an ExcelIconSetConditionType result, which CanHandle tests with
            ' the same id.
            Return ExcelIconSetConditionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Reads are reported as BooleanType; Execute wraps them with BooleanType.Result.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.percentilevalues"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "percentilevalues"
        End Get
    End Property


    Public Class action_iconsetcondition_percentilevalues
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, BooleanType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Accepts only a previous result whose type id is ExcelIconSetConditionType.Id.
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object

            If accessor.isSettingValue Then

                ' The value is read through BooleanVal, run through UndoubleQuotes and stored in a
                ' String, so the property is assigned a String form of the value rather than a
                ' Boolean.
                Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.PercentileValues = newValue

                ' After the assignment the icon set condition itself stays the result, so further
                ' members can be reached on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj = accessor.prev.result.Obj
                Dim objres = obj.PercentileValues

                ' Reads are wrapped as BooleanType, so a script sees a Boolean result even though
                ' assignments go through a String.
                accessor.result = BooleanType.Result(objres)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

End Class


'***********************************************************************
'***********************************************************************
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PercentMaxResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    ''' <summary>
    ''' Single parameterless action that reads or assigns PercentMax on a data bar.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        '--------------------------------------------------
        Dim action1 As New action_databar_percentmax(cyrevan.script.common.ResolverActionAttributes.None)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PercentMax"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is an ExcelDatabarType result, which is also the id checked in
            ' CanHandle.
            Return ExcelDatabarType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Declared as IntegerType because the read branch wraps with IntegerType.Result.
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.percentmax"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "percentmax"
        End Get
    End Property


    Public Class action_databar_percentmax
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Accepts only a data bar result from the previous link.
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object

            If accessor.isSettingValue Then

                ' The value is read as IntegerVal but passes through UndoubleQuotes into a String,
                ' so PercentMax is assigned a String.
                Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.PercentMax = newValue

                ' Returning the previous result keeps the chain on the data bar after the
                ' assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj = accessor.prev.result.Obj
                Dim objres = obj.PercentMax

                ' The read value is wrapped as IntegerType and the accessor is marked resolved.
                accessor.result = IntegerType.Result(objres)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

End Class


'***********************************************************************
'***********************************************************************
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PercentMinResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    ''' <summary>
    ''' Counterpart of PercentMaxResolver for the data bar's PercentMin property. The name, id,
    ''' image key and the property touched in Execute are the only differences.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        '--------------------------------------------------
        Dim action1 As New action_databar_percentmin(cyrevan.script.common.ResolverActionAttributes.None)
        ' One action with no declared parameters.
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PercentMin"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelDatabarType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.percentmin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "percentmin"
        End Get
    End Property


    Public Class action_databar_percentmin
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, IntegerType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Same data bar check as PercentMax; both resolvers apply to the same subject type.
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object

            If accessor.isSettingValue Then

                ' As with PercentMax, the integer value is converted to a String before
                ' assignment.
                Dim newValue As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.PercentMin = newValue

                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else

                Dim obj = accessor.prev.result.Obj
                Dim objres = obj.PercentMin

                ' The read branch wraps PercentMin as IntegerType.
                accessor.result = IntegerType.Result(objres)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function

    End Class

End Class


'***********************************************************************
' PERCENTRANK
'***********************************************************************
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class PercentRankResolver
    Inherits cyrevan.script.excel.resolvers.AbstractExcelResolver

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Registers one action with three declared arguments: Arg1 generic, Arg2 declared as
    ''' DoubleType, Arg3 generic. Execute accepts either two or three arguments.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        '--------------------------------------------------
        Dim action1 As New action_worksheetfunction_percentrank(cyrevan.script.common.ResolverActionAttributes.None)
        Dim param1 As New cyrevan.script.common.ElementResolverParameter("Arg1", ObjectType.Id, False) : action1.Add(param1)
        Dim param2 As New cyrevan.script.common.ElementResolverParameter("Arg2", DoubleType.Id, False) : action1.Add(param2)
        Dim param3 As New cyrevan.script.common.ElementResolverParameter("Arg3", ObjectType.Id, False) : action1.Add(param3)
        _actions.Add(action1)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "PercentRank"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Reached from an ExcelWorksheetFunctionType result, like Pearson and Percentile.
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
            Return "excel.percentrank"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "percentrank"
        End Get
    End Property

    Public Class action_worksheetfunction_percentrank
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("worksheetfunction", attributes, ExcelWorksheetFunctionType.Id, DoubleType.Id)

        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean

            ' Only the subject type id is tested here. Which argument count is used is decided
            ' later, in Execute.
            If accessor.prev.result.TypeId = ExcelWorksheetFunctionType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Execute chooses between a two-argument and a three-argument call on the
        ''' worksheet-function object, based on accessor.Has2Params and accessor.Has3Params.
        ''' </summary>
        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object

            ' Declared without a type at method level and used only by the two-argument branch;
            ' the three-argument branch uses its own locals.
            Dim obj
            Dim param1
            Dim param2
            Dim objres

            ' Has2Params is tested first. When it is true, this branch runs and Has3Params is
            ' never consulted. For example, a call with (list, 5) ends up as PercentRank(list, 5).
            If accessor.Has2Params Then

                obj = accessor.prev.result.Obj
                param1 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                param2 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)

                ' Both parsed arguments are passed in order to the two-argument form.
                objres = obj.PercentRank(param1, param2)

                accessor.result = DoubleType.Result(objres)
                accessor.resolved = True

            ElseIf accessor.Has3Params Then

                Dim obj2 = accessor.prev.result.Obj
                Dim param21 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param22 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim param23 = cyrevan.script.common.ScriptUtils.ParseAccessorParam(accessor.param3)

                ' Calls PercentRank with all three parsed arguments.
                Dim objres2 = obj2.PercentRank(param21, param22, param23)

                accessor.result = DoubleType.Result(objres2)
                accessor.resolved = True

            End If

            ' If neither Has2Params nor Has3Params is true, no branch runs. accessor.result and
            ' accessor.resolved keep whatever values they held on entry, and that result is
            ' returned unchanged.
            Return accessor.result
        End Function

    End Class

End Class
