' Exposes a family of Excel object members whose names begin with "Show" to the script engine, one
' exported resolver class per member. Each resolver declares its name, the type ids it accepts and
' returns, and its image key, and registers one or more nested action objects in
' InitializeMetadata. The engine asks an action's CanHandle whether the previous element's result
' has the right type id, and then calls Execute. Execute reads the live object from
' accessor.prev.result.Obj, calls the Excel member on it by late binding, and writes the wrapped
' result and the resolved flag back onto the same accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can find it without any explicit registration. Every resolver below
''' carries the same attribute.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class ShowDataFormResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Fills the inherited _actions list. This worksheet resolver has one action, so only a subject
    ''' whose type id is the worksheet id can be resolved by it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_worksheet_showdataform As New action_worksheet_showdataform(ResolverActionAttributes.None)

        Me._actions.Add(act_worksheet_showdataform)
    End Sub

    ''' <summary>
    ''' The name is the Excel member that Execute calls by late binding, so changing the string
    ''' alone does not change which member is invoked.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowDataForm"
        End Get
    End Property

    ''' <summary>
    ''' One id here. When a resolver accepts several subject types, as ShowDetailResolver does, the
    ''' ids are joined with commas.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorksheetType.Id
        End Get
    End Property

    ''' <summary>
    ''' The empty result type shows that this resolver performs an action and gives no usable value
    ''' back to the script.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so callers can read the id without an instance. TypeId returns the same string,
    ''' which keeps the two from drifting apart.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showdataform"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    ''' <summary>
    ''' The key is the lower-cased member name and follows the same pattern as every other resolver
    ''' in this file.
    ''' </summary>
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showdataform"
        End Get
    End Property

    ''' <summary>
    ''' The action does the work for the resolver. Its constructor fixes the subject and result type
    ''' ids that the engine matches against.
    ''' </summary>
    Public Class action_worksheet_showdataform
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The arguments are a label for the subject kind, the caller's attributes, the
            ' accepted subject type id and the produced result type id.
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, EmptyType.Id)
        End Sub

        ''' <summary>
        ''' Handles the call only when the previous element's result carries exactly the worksheet
        ''' type id. The check is plain string equality, so an object wrapped under any other id is
        ''' refused even if it would support the member.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWorksheetType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Because subject is typed as Object, the member calls below are late-bound and are
            ' looked up by name at run time. A missing member therefore fails only when Execute
            ' runs.
            Dim subject As Object = accessor.prev.result.Obj

            ' Called with no arguments, and any return value is discarded.
            subject.ShowDataForm()

            ' Stores a typed empty result, so the next element in the chain sees the declared
            ' EmptyType rather than Nothing. Setting resolved tells the engine the element is
            ' finished.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class ShowDataLabelsOverMaximumResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action, for chart subjects only.
        Dim act_chart_showdatalabelsovermaximum As New action_chart_showdatalabelsovermaximum(ResolverActionAttributes.None)

        Me._actions.Add(act_chart_showdatalabelsovermaximum)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowDataLabelsOverMaximum"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelChartType.Id
        End Get
    End Property

    ''' <summary>
    ''' A Boolean result covers the read form. The write form returns the chart itself, as Execute
    ''' shows.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showdatalabelsovermaximum"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showdatalabelsovermaximum"
        End Get
    End Property

    Public Class action_chart_showdatalabelsovermaximum
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("chart", attributes, ExcelChartType.Id, BooleanType.Id)
        End Sub

        ''' <summary>
        ''' Accepts only a previous result tagged with the chart type id.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' isSettingValue picks the assignment form (member = value) over the read form. Both
            ' forms fetch the subject the same way.
            If accessor.isSettingValue Then
                ' The script value is read through BooleanVal and then passed through
                ' UndoubleQuotes into a String. The late-bound property receives that string, and
                ' any conversion to the property's own type happens during the assignment.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim subject As Object = accessor.prev.result.Obj

                subject.ShowDataLabelsOverMaximum = v

                ' On assignment the accessor's result is set to the previous result, so the chain
                ' keeps the chart object rather than the assigned value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj

                ' v is inferred as Object from the late-bound read. BooleanType.Result then wraps
                ' it under the Boolean type id.
                Dim v = subject.ShowDataLabelsOverMaximum

                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class ShowDependentsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Declares one optional-looking parameter named Remove of object type. Execute decides between
    ''' the argument-less and one-argument calls from the accessor's parameter count.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_range_showdependents As New action_range_showdependents(ResolverActionAttributes.None)
        act_range_showdependents.Add(New ElementResolverParameter("Remove", ObjectType.Id, False))

        Me._actions.Add(act_range_showdependents)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowDependents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' An object result, because the member's return value is passed back wrapped without
            ' any inspection.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showdependents"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showdependents"
        End Get
    End Property

    Public Class action_range_showdependents
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Has0Params and Has1Params pick the overload. For example, ShowDependents() calls the
            ' member with no argument, and ShowDependents(x) parses x first.
            If accessor.Has0Params Then
                Dim subject As Object = accessor.prev.result.Obj

                Dim o = subject.ShowDependents()

                accessor.result = ObjectType.Result(o)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim subject As Object = accessor.prev.result.Obj
                ' ParseAccessorParam turns the raw script parameter into a value that the
                ' late-bound call can accept.
                Dim p1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)

                Dim o = subject.ShowDependents(p1)

                accessor.result = ObjectType.Result(o)
                accessor.resolved = True
            End If

            ' If neither parameter-count branch matched, this method neither assigns
            ' accessor.result nor sets resolved. Whatever value the accessor already held is
            ' returned.
            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class ShowDetailResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers three actions, for pivot fields, pivot items and ranges. Each CanHandle checks a
    ''' different type id, so at most one of them matches a given subject.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_pivotfield_showdetail As New action_pivotfield_showdetail(ResolverActionAttributes.None)
        Me._actions.Add(act_pivotfield_showdetail)

        Dim act_pivotitem_showdetail As New action_pivotitem_showdetail(ResolverActionAttributes.None)
        Me._actions.Add(act_pivotitem_showdetail)

        Dim act_range_showdetail As New action_range_showdetail(ResolverActionAttributes.None)
        Me._actions.Add(act_range_showdetail)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowDetail"
        End Get
    End Property

    ''' <summary>
    ''' Builds a comma-separated list in registration order: the pivot field id, then ",", the pivot
    ''' item id, ",", the range id. For three ids that gives exactly two commas, because the first
    ''' id is added without a separator.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Dim s As String = ""

            s = s & ExcelPivotFieldType.Id
            s = s & "," & ExcelPivotItemType.Id
            s = s & "," & ExcelRangeType.Id

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Joins the two result ids the same way, giving the Boolean id followed by a comma and the
    ''' object id. The pivot actions produce Boolean results and the range action produces object
    ''' results.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Dim s As String = ""

            s = s & BooleanType.Id
            s = s & "," & ObjectType.Id

            Return s
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showdetail"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showdetail"
        End Get
    End Property

    ''' <summary>
    ''' The pivot field variant reads and writes ShowDetail as a Boolean-typed script value.
    ''' </summary>
    Public Class action_pivotfield_showdetail
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotfield", attributes, ExcelPivotFieldType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotFieldType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim subject As Object = accessor.prev.result.Obj

                subject.ShowDetail = v

                ' As in the other setters, the chain continues with the pivot field object itself.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj

                Dim v = subject.ShowDetail

                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read and write logic as the pivot field action. Only the accepted type id and the
    ''' constructor label differ.
    ''' </summary>
    Public Class action_pivotitem_showdetail
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivotitem", attributes, ExcelPivotItemType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotItemType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim subject As Object = accessor.prev.result.Obj

                subject.ShowDetail = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj

                Dim v = subject.ShowDetail

                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The range variant is declared with an object result instead of a Boolean one.
    ''' </summary>
    Public Class action_range_showdetail
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Uses AnyVal rather than BooleanVal, so the script may supply any kind of value.
                ' It still passes through UndoubleQuotes into a String before the assignment.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)

                Dim subject As Object = accessor.prev.result.Obj

                subject.ShowDetail = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj

                Dim v = subject.ShowDetail

                ' The read result is wrapped under ObjectType, which matches the object result id
                ' this action declared in its constructor.
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class

<Export(GetType(IElementResolver))> _
Public Class ShowDevToolsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, whose subject is the Excel application object itself.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_application_showdevtools As New action_application_showdevtools(ResolverActionAttributes.None)

        Me._actions.Add(act_application_showdevtools)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowDevTools"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showdevtools"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showdevtools"
        End Get
    End Property

    Public Class action_application_showdevtools
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label "application" and the application type id mean that only a previous result
            ' tagged as the application reaches this action.
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Setting writes the string form of the Boolean value and returns the application
            ' object. Reading wraps the current flag as a Boolean.
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim subject As Object = accessor.prev.result.Obj

                subject.ShowDevTools = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj

                Dim v = subject.ShowDevTools

                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class ShowDrillIndicatorsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, for pivot table subjects.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_pivottable_showdrillindicators As New action_pivottable_showdrillindicators(ResolverActionAttributes.None)

        Me._actions.Add(act_pivottable_showdrillindicators)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowDrillIndicators"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelPivotTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showdrillindicators"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showdrillindicators"
        End Get
    End Property

    Public Class action_pivottable_showdrillindicators
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("pivottable", attributes, ExcelPivotTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPivotTableType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Uses the same get/set split as the other Boolean properties. The previous result is
        ''' returned on assignment, so further members can be chained onto the pivot table.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim subject As Object = accessor.prev.result.Obj

                subject.ShowDrillIndicators = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj

                Dim v = subject.ShowDrillIndicators

                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class ShowErrorResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, whose subject is a validation object.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_validation_showerror As New action_validation_showerror(ResolverActionAttributes.None)

        Me._actions.Add(act_validation_showerror)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowError"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelValidationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showerror"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showerror"
        End Get
    End Property

    Public Class action_validation_showerror
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("validation", attributes, ExcelValidationType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelValidationType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Writing ShowError keeps the validation object as the chain's result. Reading wraps the
        ''' property's current value as a Boolean.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                Dim subject As Object = accessor.prev.result.Obj

                subject.ShowError = v

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim subject As Object = accessor.prev.result.Obj

                Dim v = subject.ShowError

                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class

<Export(GetType(IElementResolver))> _
Public Class ShowErrorsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, for range subjects, which returns an object.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim act_range_showerrors As New action_range_showerrors(ResolverActionAttributes.None)

        Me._actions.Add(act_range_showerrors)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ShowErrors"
        End Get
    End Property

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

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.showerrors"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "showerrors"
        End Get
    End Property

    Public Class action_range_showerrors
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Has no isSettingValue branch. Every call, including one written as an assignment, reads
        ''' ShowErrors and wraps the value under ObjectType; nothing is ever written to the range.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj

            Dim v = subject.ShowErrors

            ' resolved is set whatever the value, so the engine treats the element as done even if
            ' the late-bound read returns Nothing.
            accessor.result = ObjectType.Result(v)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class
End Class
