' Supplies the "Type" member for 32 Excel and Office wrapper types, and is exported through MEF as
' a single IElementResolver. Each nested action pairs one subject type id with the type id of the
' value it produces. CanHandle accepts a step only when the previous step's result carries that
' subject id. Execute then reads the wrapped object's Type member and wraps it with the matching
' result type's Result factory. Ten actions also accept assignment: they write the new value into
' Type and hand back the same wrapped object. InitializeMetadata, SubjectTypeIds and ResultTypeIds
' all list the same types, so adding a type means editing all three together with a new nested
' class.
Imports cyrevan.script.common
Imports cyrevan.script.office
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute lets MEF composition discover this resolver under the IElementResolver
''' contract. Without it the host would never instantiate the class, and none of the actions below
''' would be reachable.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class TypeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Handles Type on above-average condition wrappers and returns a plain integer. Execute has no
    ''' branch on isSettingValue, so a write is treated exactly like a read and no assignment
    ''' happens.
    ''' </summary>
    Public Class action_aboveaverage_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Arguments are the action name, the attributes, the subject type id that CanHandle
            ' tests, and the result type id. The last id must agree with the factory Execute uses,
            ' here IntegerType.Result, or the declared and produced types diverge.
            MyBase.New("aboveaverage", attributes, ExcelAboveAverageType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the preceding step evaluated to an ExcelAboveAverageType value. The
            ' If(...) just returns the comparison's outcome, so a result of any other type id is
            ' refused and left for other resolvers.
            Return If(accessor.prev.result.TypeId = ExcelAboveAverageType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Obj is the underlying object held by the previous step's result. Reading Type works
            ' only if the object stored there actually exposes such a member.
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            ' Wrapping through IntegerType.Result makes the next step see IntegerType.Id, which
            ' matches the constructor's declared result id. Setting resolved before returning
            ' accessor.result keeps the accessor's state and the return value the same object.
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read-only pattern for action wrappers. The raw Type value is wrapped as
    ''' ExcelXlActionTypeType instead of an integer, so later steps can resolve members of that
    ''' enumeration wrapper.
    ''' </summary>
    Public Class action_action_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("action", attributes, ExcelActionType.Id, ExcelXlActionTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelActionType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            ' Changing this factory without also changing the constructor's last argument would
            ' make the id advertised for this action disagree with the value it actually returns.
            accessor.result = ExcelXlActionTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The first of the actions that also support assignment. Execute branches on
    ''' accessor.isSettingValue and treats a write to Type differently from a read.
    ''' </summary>
    Public Class action_axis_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("axis", attributes, ExcelAxisType.Id, ExcelXlAxisTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelAxisType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Taken when the script assigns to Type rather than reading it. In that case
            ' accessor.value carries the right-hand side.
            If accessor.isSettingValue Then
                ' The incoming value is read through AnyVal and passed through
                ' ScriptUtils.UndoubleQuotes, and the outcome is held as a String. The wrapped
                ' axis object's own Type member decides whether that text is accepted.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                ' After the write, the step yields the previous result itself rather than the
                ' value just stored. The expression therefore stays an ExcelAxisType value, and
                ' further members can be resolved against the same object.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' The read branch behaves like the read-only actions and wraps the raw value as
                ' ExcelXlAxisTypeType, the result id declared in the constructor.
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = ExcelXlAxisTypeType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only Type for calculated-member wrappers. The value is returned as
    ''' ExcelXlCalculatedMemberTypeType, and an assignment falls through to the same read.
    ''' </summary>
    Public Class action_calculatedmember_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calculatedmember", attributes, ExcelCalculatedMemberType.Id, ExcelXlCalculatedMemberTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelCalculatedMemberType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = ExcelXlCalculatedMemberTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Callout formats accept both reading and writing Type. The read result comes from the Office
    ''' enumeration wrapper OfficeMsoCalloutTypeType rather than an Excel one.
    ''' </summary>
    Public Class action_calloutformat_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("calloutformat", attributes, ExcelCalloutFormatType.Id, OfficeMsoCalloutTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelCalloutFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As with axis, the assigned value is reduced to a String via
                ' ScriptUtils.UndoubleQuotes before it reaches the callout object.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                ' Returning the prior result keeps the callout format object as the step's value
                ' after assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = OfficeMsoCalloutTypeType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only Type for color-format wrappers. The subject is an Excel wrapper, but the result is
    ''' the Office enumeration type OfficeMsoColorTypeType.
    ''' </summary>
    Public Class action_colorformat_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorformat", attributes, ExcelColorFormatType.Id, OfficeMsoColorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelColorFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = OfficeMsoColorTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Color scales report Type as a plain integer through IntegerType, with no assignment branch.
    ''' </summary>
    Public Class action_colorscale_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscale", attributes, ExcelColorScaleType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelColorScaleType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Color-scale criteria accept assignment. Reads return ExcelXlConditionValueTypesType, the
    ''' same result id used by conditionvalue and iconcriterion.
    ''' </summary>
    Public Class action_colorscalecriterion_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("colorscalecriterion", attributes, ExcelColorScaleCriterionType.Id, ExcelXlConditionValueTypesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelColorScaleCriterionType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is read through AnyVal and converted to a String by
                ' UndoubleQuotes before being written into the criterion's Type.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                ' After a write, the criterion wrapper itself, not the new type, is the step's
                ' value.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = ExcelXlConditionValueTypesType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only twin of the criterion action for condition-value wrappers. It shares the
    ''' ExcelXlConditionValueTypesType result id but offers no setter.
    ''' </summary>
    Public Class action_conditionvalue_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("conditionvalue", attributes, ExcelConditionValueType.Id, ExcelXlConditionValueTypesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelConditionValueType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = ExcelXlConditionValueTypesType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Connector formats support writing Type. Reads are wrapped as OfficeMsoConnectorTypeType.
    ''' </summary>
    Public Class action_connectorformat_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("connectorformat", attributes, ExcelConnectorFormatType.Id, OfficeMsoConnectorTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelConnectorFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The written value goes through the same AnyVal and UndoubleQuotes path as the
                ' other settable actions, so the connector receives text.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = OfficeMsoConnectorTypeType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Data bars return Type as an integer and do not handle assignment.
    ''' </summary>
    Public Class action_databar_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelDatabarType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Fill formats expose Type read-only. The value is wrapped as OfficeMsoFillTypeType.
    ''' </summary>
    Public Class action_fillformat_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("fillformat", attributes, ExcelFillFormatType.Id, OfficeMsoFillTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelFillFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = OfficeMsoFillTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Format conditions yield Type as a plain integer, and a write is handled as a read.
    ''' </summary>
    Public Class action_formatcondition_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelFormatConditionType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Horizontal page breaks accept assignment. Reads are wrapped as ExcelXlPageBreakType, which
    ''' vpagebreak also uses.
    ''' </summary>
    Public Class action_hpagebreak_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hpagebreak", attributes, ExcelHPageBreakType.Id, ExcelXlPageBreakType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelHPageBreakType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The new page-break type arrives through AnyVal and is passed to UndoubleQuotes,
                ' so the object is given a String value.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                ' The step's value stays the page-break wrapper after the write, allowing further
                ' access on the same break.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = ExcelXlPageBreakType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Hyperlinks report Type as an integer, with no setter branch.
    ''' </summary>
    Public Class action_hyperlink_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("hyperlink", attributes, ExcelHyperlinkType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelHyperlinkType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Icon criteria are settable. Reads come back as ExcelXlConditionValueTypesType, the same
    ''' result as the color-scale criterion action.
    ''' </summary>
    Public Class action_iconcriterion_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconcriterion", attributes, ExcelIconCriterionType.Id, ExcelXlConditionValueTypesType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelIconCriterionType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Same write path as the other settable actions: AnyVal is passed through
                ' UndoubleQuotes and the String result goes to Type.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = ExcelXlConditionValueTypesType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Icon-set conditions return Type as an integer and ignore assignment.
    ''' </summary>
    Public Class action_iconsetcondition_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("iconsetcondition", attributes, ExcelIconSetConditionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelIconSetConditionType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' List data formats expose Type read-only, wrapped as ExcelXlListDataTypeType.
    ''' </summary>
    Public Class action_listdataformat_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("listdataformat", attributes, ExcelListDataFormatType.Id, ExcelXlListDataTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelListDataFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = ExcelXlListDataTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Parameters expose Type read-only, wrapped as ExcelXlParameterTypeType.
    ''' </summary>
    Public Class action_parameter_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("parameter", attributes, ExcelParameterType.Id, ExcelXlParameterTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelParameterType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = ExcelXlParameterTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Series accept both reading and writing Type. Reads are wrapped as a plain integer.
    ''' </summary>
    Public Class action_series_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("series", attributes, ExcelSeriesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelSeriesType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the other setters, this one reads the right-hand side through IntegerVal
                ' instead of AnyVal. The value is then passed to UndoubleQuotes and held in the
                ' String v, so Type receives text, while reads come back as IntegerType.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                ' Assignment leaves the step's value as the series wrapper itself.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = IntegerType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shadow formats are settable. Reads return OfficeMsoShadowTypeType.
    ''' </summary>
    Public Class action_shadowformat_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shadowformat", attributes, ExcelShadowFormatType.Id, OfficeMsoShadowTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelShadowFormatType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The written value follows the AnyVal and UndoubleQuotes path and reaches the
                ' shadow object as a String.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = OfficeMsoShadowTypeType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Read-only Type for single shape wrappers, wrapped as OfficeMsoShapeTypeType.
    ''' </summary>
    Public Class action_shape_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, OfficeMsoShapeTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelShapeType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = OfficeMsoShapeTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Shape ranges produce the same OfficeMsoShapeTypeType result as single shapes. Only the
    ''' subject id tested in CanHandle differs.
    ''' </summary>
    Public Class action_shaperange_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, OfficeMsoShapeTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelShapeRangeType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = OfficeMsoShapeTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Smart tag actions expose Type read-only, wrapped as ExcelXlSmartTagControlTypeType.
    ''' </summary>
    Public Class action_smarttagaction_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smarttagaction", attributes, ExcelSmartTagActionType.Id, ExcelXlSmartTagControlTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelSmartTagActionType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = ExcelXlSmartTagControlTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Top-10 conditions yield Type as an integer, with no setter.
    ''' </summary>
    Public Class action_top10_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("top10", attributes, ExcelTop10Type.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelTop10Type.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Trendlines accept assignment. Reads return ExcelXlTrendlineTypeType.
    ''' </summary>
    Public Class action_trendline_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("trendline", attributes, ExcelTrendlineType.Id, ExcelXlTrendlineTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelTrendlineType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The new trendline type comes in through AnyVal and UndoubleQuotes, so the
                ' trendline object is handed a String.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = ExcelXlTrendlineTypeType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Unique-values conditions report Type as an integer and treat a write as a read.
    ''' </summary>
    Public Class action_uniquevalues_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("uniquevalues", attributes, ExcelUniqueValuesType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelUniqueValuesType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Validation wrappers return Type as an integer, with no assignment branch.
    ''' </summary>
    Public Class action_validation_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("validation", attributes, ExcelValidationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelValidationType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = IntegerType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Vertical page breaks mirror hpagebreak: they are settable and read as ExcelXlPageBreakType.
    ''' They are distinguished only by the subject id ExcelVPageBreakType.
    ''' </summary>
    Public Class action_vpagebreak_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("vpagebreak", attributes, ExcelVPageBreakType.Id, ExcelXlPageBreakType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelVPageBreakType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Same write path as hpagebreak: the value from AnyVal is passed through
                ' UndoubleQuotes before being stored.
                Dim v As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim o = accessor.prev.result.Obj
                o.Type = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim t As Object = o.Type
                accessor.result = ExcelXlPageBreakType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Windows expose Type read-only, wrapped as ExcelXlWindowTypeType.
    ''' </summary>
    Public Class action_window_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, ExcelXlWindowTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelWindowType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = ExcelXlWindowTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Workbook connections expose Type read-only, wrapped as ExcelXlConnectionTypeType.
    ''' </summary>
    Public Class action_workbookconnection_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("workbookconnection", attributes, ExcelWorkbookConnectionType.Id, ExcelXlConnectionTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelWorkbookConnectionType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = ExcelXlConnectionTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Worksheets expose Type read-only, wrapped as ExcelXlSheetTypeType.
    ''' </summary>
    Public Class action_worksheet_type
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheet", attributes, ExcelWorksheetType.Id, ExcelXlSheetTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            Return If(accessor.prev.result.TypeId = ExcelWorksheetType.Id, True, False)
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            Dim t As Object = o.Type
            accessor.result = ExcelXlSheetTypeType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Registers one instance of each nested action, 32 in all, each constructed with attribute
    ''' value 0. Every action tests a different subject type in CanHandle. A type that is missing
    ''' here is never matched, even if it appears in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
		' Registration order follows the same alphabetical sequence as SubjectTypeIds, which makes
		' it easy to check that the two lists stay in step.
		_actions.Add(New action_aboveaverage_type(0))
		_actions.Add(New action_action_type(0))
		_actions.Add(New action_axis_type(0))
		_actions.Add(New action_calculatedmember_type(0))
		_actions.Add(New action_calloutformat_type(0))
		_actions.Add(New action_colorformat_type(0))
		_actions.Add(New action_colorscale_type(0))
		_actions.Add(New action_colorscalecriterion_type(0))
		_actions.Add(New action_conditionvalue_type(0))
		_actions.Add(New action_connectorformat_type(0))
		_actions.Add(New action_databar_type(0))
		_actions.Add(New action_fillformat_type(0))
		_actions.Add(New action_formatcondition_type(0))
		_actions.Add(New action_hpagebreak_type(0))
		_actions.Add(New action_hyperlink_type(0))
		_actions.Add(New action_iconcriterion_type(0))
		_actions.Add(New action_iconsetcondition_type(0))
		_actions.Add(New action_listdataformat_type(0))
		_actions.Add(New action_parameter_type(0))
		_actions.Add(New action_series_type(0))
		_actions.Add(New action_shadowformat_type(0))
		_actions.Add(New action_shape_type(0))
		_actions.Add(New action_shaperange_type(0))
		_actions.Add(New action_smarttagaction_type(0))
		_actions.Add(New action_top10_type(0))
		_actions.Add(New action_trendline_type(0))
		_actions.Add(New action_uniquevalues_type(0))
		_actions.Add(New action_validation_type(0))
		_actions.Add(New action_vpagebreak_type(0))
		_actions.Add(New action_window_type(0))
		_actions.Add(New action_workbookconnection_type(0))
		_actions.Add(New action_worksheet_type(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            ' The resolver-level name. The nested actions carry lower-case subject names such as
            ' "axis" or "worksheet" instead.
            Return "Type"
        End Get
    End Property

	''' <summary>
	''' Advertises every subject type this resolver serves as one comma-separated string. It holds
	''' the same 32 ids, in the same order, that the registered actions test.
	''' </summary>
	Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Each id is followed by "," except the last, which is joined to an empty string, so
            ' there is no trailing separator. With two entries "a" & "," & "b" & "" gives "a,b".
            Return ExcelAboveAverageType.Id & "," & _
				ExcelActionType.Id & "," & _
				ExcelAxisType.Id & "," & _
				ExcelCalculatedMemberType.Id & "," & _
				ExcelCalloutFormatType.Id & "," & _
				ExcelColorFormatType.Id & "," & _
				ExcelColorScaleType.Id & "," & _
				ExcelColorScaleCriterionType.Id & "," & _
				ExcelConditionValueType.Id & "," & _
				ExcelConnectorFormatType.Id & "," & _
				ExcelDatabarType.Id & "," & _
				ExcelFillFormatType.Id & "," & _
				ExcelFormatConditionType.Id & "," & _
				ExcelHPageBreakType.Id & "," & _
				ExcelHyperlinkType.Id & "," & _
				ExcelIconCriterionType.Id & "," & _
				ExcelIconSetConditionType.Id & "," & _
				ExcelListDataFormatType.Id & "," & _
				ExcelParameterType.Id & "," & _
				ExcelSeriesType.Id & "," & _
				ExcelShadowFormatType.Id & "," & _
				ExcelShapeType.Id & "," & _
				ExcelShapeRangeType.Id & "," & _
				ExcelSmartTagActionType.Id & "," & _
				ExcelTop10Type.Id & "," & _
				ExcelTrendlineType.Id & "," & _
				ExcelUniqueValuesType.Id & "," & _
				ExcelValidationType.Id & "," & _
				ExcelVPageBreakType.Id & "," & _
				ExcelWindowType.Id & "," & _
				ExcelWorkbookConnectionType.Id & "," & _
				ExcelWorksheetType.Id & ""
        End Get
    End Property

    ''' <summary>
    ''' Lists each result type the actions can produce. There are 19 ids, fewer than the 32
    ''' subjects, because several actions share one.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
			' Each result type appears once even when shared. IntegerType alone covers eleven
			' actions, and ExcelXlConditionValueTypesType, ExcelXlPageBreakType and
			' OfficeMsoShapeTypeType are each reused.
			Return IntegerType.Id & "," & _
				ExcelXlActionTypeType.Id & "," & _
				ExcelXlAxisTypeType.Id & "," & _
				ExcelXlCalculatedMemberTypeType.Id & "," & _
				OfficeMsoCalloutTypeType.Id & "," & _
				OfficeMsoColorTypeType.Id & "," & _
				ExcelXlConditionValueTypesType.Id & "," & _
				OfficeMsoConnectorTypeType.Id & "," & _
				OfficeMsoFillTypeType.Id & "," & _
				ExcelXlPageBreakType.Id & "," & _
				ExcelXlListDataTypeType.Id & "," & _
				ExcelXlParameterTypeType.Id & "," & _
				OfficeMsoShadowTypeType.Id & "," & _
				OfficeMsoShapeTypeType.Id & "," & _
				ExcelXlSmartTagControlTypeType.Id & "," & _
				ExcelXlTrendlineTypeType.Id & "," & _
				ExcelXlWindowTypeType.Id & "," & _
				ExcelXlConnectionTypeType.Id & "," & _
				ExcelXlSheetTypeType.Id & ""
        End Get
    End Property

	''' <summary>
	''' The shared id "excel.type" identifies this resolver without needing an instance.
	''' </summary>
	Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.type"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the instance TypeId and the static Id identical, so
            ' both lookups agree.
            Return Id
        End Get
    End Property

	Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' The image key "type" is a fixed lower-case string and is independent of Name.
            Return "type"
        End Get
    End Property

End Class
