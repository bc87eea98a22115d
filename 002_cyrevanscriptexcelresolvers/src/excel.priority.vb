' Exposes "Priority" as a readable and writable integer element across eight Excel object kinds:
' above-average, color-scale, data-bar, format-condition, icon-set, top-10 and unique-values
' rules, plus sort fields. Each kind has its own nested action, and the actions differ only in the
' subject type id they check and the label they pass to the base. An action claims a step when the
' previous result carries its id. It then either assigns the script's integer to the object's
' Priority and hands the same object on, or reads Priority and wraps it with IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Returns or sets a Long value that specifies the priority of the specified conditional formatting rule. Rules
''' are evaluated in the order of their priority, with 1 being the highest priority.
''' 
''' Returns or sets a Long value that specifies the priority of the specified conditional formatting rule.
''' Rules are evaluated in the order of their priority, with 1 being the highest priority.
''' 
''' Read/write Long.
''' 
''' Remarks:
''' If the priority is already used by another rule on the same range, then the new rule assumes the indicated
''' priority, and all the other rules of equal or lower priority have their priorities incremented.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PriorityResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Eight actions are added, one per subject type, each built with attributes value 0. A new
        ' subject kind needs both an action here and its id in SubjectTypeIds, so that the two
        ' stay in step.
        Dim a0 As action_aboveaverage_priority = New action_aboveaverage_priority(0)
        _actions.Add(a0)
        Dim a1 As action_colorscale_priority = New action_colorscale_priority(0)
        _actions.Add(a1)
        Dim a2 As action_databar_priority = New action_databar_priority(0)
        _actions.Add(a2)
        Dim a3 As action_formatcondition_priority = New action_formatcondition_priority(0)
        _actions.Add(a3)
        Dim a4 As action_iconsetcondition_priority = New action_iconsetcondition_priority(0)
        _actions.Add(a4)
        Dim a5 As action_sortfield_priority = New action_sortfield_priority(0)
        _actions.Add(a5)
        Dim a6 As action_top10_priority = New action_top10_priority(0)
        _actions.Add(a6)
        Dim a7 As action_uniquevalues_priority = New action_uniquevalues_priority(0)
        _actions.Add(a7)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Priority"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' A comma-joined list with no spaces between entries, in the same order as the actions
            ' registered above. For example, the top-10 id is the seventh entry because
            ' action_top10_priority is the seventh added.
            Return ExcelAboveAverageType.Id + "," + ExcelColorScaleType.Id + "," + ExcelDatabarType.Id + "," + ExcelFormatConditionType.Id + "," + ExcelIconSetConditionType.Id + "," + ExcelSortFieldType.Id + "," + ExcelTop10Type.Id + "," + ExcelUniqueValuesType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One result type covers every subject, since each action passes IntegerType.Id to its
            ' base constructor as well.
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.priority"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "priority"
        End Get
    End Property

    Public Class action_aboveaverage_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Passes the label "aboveaverage", the subject id tested in CanHandle and the result
            ' id declared by the resolver.
            MyBase.new("aboveaverage", attributes, ExcelAboveAverageType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The previous step must have resolved to an above-average object. A missing previous
            ' result throws rather than returning False.
            If accessor.prev.result.TypeId = ExcelAboveAverageType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Write path: the script's value is read through IntegerVal and assigned to the
            ' object's Priority.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim aboveaverage = accessor.prev.result.Obj
                aboveaverage.Priority = value

                ' The step's result stays the above-average object, not the number written, so
                ' later steps in the expression keep working on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim aboveaverage = accessor.prev.result.Obj
                Dim value = aboveaverage.Priority


                ' Read path: an object whose Priority is 1 gives IntegerType.Result(1), stored on
                ' the accessor, marked resolved and returned.
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_colorscale_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("colorscale", attributes, ExcelColorScaleType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A plain string equality test, so any other id, including the other seven subject ids
            ' of this resolver, yields False here.
            If accessor.prev.result.TypeId = ExcelColorScaleType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Same two-way split as the other actions: assignment writes through to the color
            ' scale, while reading wraps the current value.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim colorscale = accessor.prev.result.Obj
                colorscale.Priority = value

                ' Returning the color scale itself after a write lets a script chain further
                ' members onto the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim colorscale = accessor.prev.result.Obj
                Dim value = colorscale.Priority


                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_databar_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("databar", attributes, ExcelDatabarType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only data-bar results pass; the id compared is the same one passed to the base
            ' constructor above.
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Neither branch catches exceptions, so an error raised by the object's Priority
            ' property while reading or writing propagates to the caller unchanged.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim databar = accessor.prev.result.Obj
                databar.Priority = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim databar = accessor.prev.result.Obj
                Dim value = databar.Priority


                ' resolved is set to True in both branches, each time after accessor.result has
                ' been assigned.
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_formatcondition_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("formatcondition", attributes, ExcelFormatConditionType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Format conditions are matched by their own type id, separate from the more specific
            ' rule kinds handled by the sibling actions.
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim formatcondition = accessor.prev.result.Obj
                ' Example: assigning 2 stores 2 in the format condition's Priority, and the step
                ' then yields the format condition itself.
                formatcondition.Priority = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim formatcondition = accessor.prev.result.Obj
                Dim value = formatcondition.Priority


                ' The value is wrapped as an integer result whatever number the object reports; no
                ' range check is made here.
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_iconsetcondition_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("iconsetcondition", attributes, ExcelIconSetConditionType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Icon-set conditions are accepted only by exact match on
            ' ExcelIconSetConditionType.Id.
            If accessor.prev.result.TypeId = ExcelIconSetConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim iconsetcondition = accessor.prev.result.Obj
                iconsetcondition.Priority = value

                ' As in every write path here, the previous result object is reused as this step's
                ' result.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim iconsetcondition = accessor.prev.result.Obj
                Dim value = iconsetcondition.Priority


                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_sortfield_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("sortfield", attributes, ExcelSortFieldType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Sort fields share this resolver and the integer result type even though they carry a
            ' type id distinct from all the formatting-rule kinds.
            If accessor.prev.result.TypeId = ExcelSortFieldType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim sortfield = accessor.prev.result.Obj
                ' The assigned integer goes straight to the sort field's Priority, with no bounds
                ' or duplicate check in this code.
                sortfield.Priority = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim sortfield = accessor.prev.result.Obj
                Dim value = sortfield.Priority


                ' Reading returns the sort field's current Priority wrapped through
                ' IntegerType.Result.
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_top10_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("top10", attributes, ExcelTop10Type.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Top-10 rules are claimed only when the previous result's type id equals
            ' ExcelTop10Type.Id.
            If accessor.prev.result.TypeId = ExcelTop10Type.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim top10 = accessor.prev.result.Obj
                ' After this assignment the accessor result is set back to the top-10 object
                ' rather than to the integer.
                top10.Priority = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim top10 = accessor.prev.result.Obj
                Dim value = top10.Priority


                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_uniquevalues_priority
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.new("uniquevalues", attributes, ExcelUniqueValuesType.Id, cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The last of the eight actions; it accepts only unique-values results.
            If accessor.prev.result.TypeId = ExcelUniqueValuesType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim uniquevalues = accessor.prev.result.Obj
                uniquevalues.Priority = value

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim uniquevalues = accessor.prev.result.Obj
                Dim value = uniquevalues.Priority


                ' Returned both through accessor.result and as the function value, so the caller
                ' can read the integer either way.
                accessor.result = IntegerType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
