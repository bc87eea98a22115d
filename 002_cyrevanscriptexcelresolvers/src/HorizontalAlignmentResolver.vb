' Lets scripts read or assign the HorizontalAlignment property on nine kinds of Excel objects
' through one resolver published by MEF export. InitializeMetadata registers one nested action per
' subject type, and each CanHandle accepts a step only when the previous element's result carries
' its type id. Execute either writes a string into the property by late binding and passes the
' previous result along, or reads the property and wraps it as a new result. Style and text-frame
' reads are wrapped as the horizontal-alignment type; the other seven are wrapped as generic
' objects.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported under the IElementResolver contract, the same contract HLookupResolver uses, so one MEF
''' container can discover both.
''' </summary>
<Export(GetType(IElementResolver))>
    Public Class HorizontalAlignmentResolver
        Inherits AbstractExcelResolver

        Public Sub New()

        End Sub

        ''' <summary>
        ''' No ElementResolverParameter is added to any action: a read needs only the subject
        ''' object, and an assignment takes its value from the accessor instead of from parameters.
        ''' </summary>
        Protected Overrides Sub InitializeMetadata()
            Dim __action_axistitle_horizontalalignment As New action_axistitle_horizontalalignment(ResolverActionAttributes.None)

            ' Each action is built with ResolverActionAttributes.None and added right after
            ' construction; an action not added to _actions is never offered by this resolver.
            _actions.Add(__action_axistitle_horizontalalignment)

            Dim __action_cellformat_horizontalalignment As New action_cellformat_horizontalalignment(ResolverActionAttributes.None)

            _actions.Add(__action_cellformat_horizontalalignment)

            Dim __action_charttitle_horizontalalignment As New action_charttitle_horizontalalignment(ResolverActionAttributes.None)

            _actions.Add(__action_charttitle_horizontalalignment)

            Dim __action_datalabel_horizontalalignment As New action_datalabel_horizontalalignment(ResolverActionAttributes.None)

            _actions.Add(__action_datalabel_horizontalalignment)

            Dim __action_datalabels_horizontalalignment As New action_datalabels_horizontalalignment(ResolverActionAttributes.None)

            _actions.Add(__action_datalabels_horizontalalignment)

            Dim __action_displayunitlabel_horizontalalignment As New action_displayunitlabel_horizontalalignment(ResolverActionAttributes.None)

            _actions.Add(__action_displayunitlabel_horizontalalignment)

            Dim __action_range_horizontalalignment As New action_range_horizontalalignment(ResolverActionAttributes.None)

            _actions.Add(__action_range_horizontalalignment)

            Dim __action_style_horizontalalignment As New action_style_horizontalalignment(ResolverActionAttributes.None)

            _actions.Add(__action_style_horizontalalignment)

            Dim __action_textframe_horizontalalignment As New action_textframe_horizontalalignment(ResolverActionAttributes.None)

            _actions.Add(__action_textframe_horizontalalignment)

        End Sub

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "HorizontalAlignment"
            End Get
        End Property

        Public Overrides ReadOnly Property SubjectTypeIds() As String
            Get
                ' The subject type ids of the nine actions registered in InitializeMetadata,
                ' joined with commas in the same order.
                Return ExcelAxisTitleType.Id _
                    & "," & ExcelCellFormatType.Id _
                    & "," & ExcelChartTitleType.Id _
                    & "," & ExcelDataLabelType.Id _
                    & "," & ExcelDataLabelsType.Id _
                    & "," & ExcelDisplayUnitLabelType.Id _
                    & "," & ExcelRangeType.Id _
                    & "," & ExcelStyleType.Id _
                    & "," & ExcelTextFrameType.Id
            End Get
        End Property

        Public Overrides ReadOnly Property ResultTypeIds() As String
            Get
                ' Both ids are listed because seven actions produce generic object results, while
                ' the style and text-frame actions produce ExcelXlHAlignType results.
                Return ObjectType.Id _
                    & "," & ExcelXlHAlignType.Id
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return "excel.horizontalalignment"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property ImageKeys() As String
            Get
                Return "horizontalalignment"
            End Get
        End Property

        Public Class action_axistitle_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                ' The base constructor receives the action name, its attributes, the subject type
                ' id it works on and the result type id it reports, here the generic object type.
                MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ObjectType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Chosen only when the preceding element resolved to an axis-title result.
                If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                ' isSettingValue separates an assignment to HorizontalAlignment from a read of it;
                ' both branches mark the accessor as resolved.
                If accessor.isSettingValue Then
                    ' The incoming value is taken from AnyVal and passed through
                    ' ScriptUtils.UndoubleQuotes, and the resulting String is what gets assigned.
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objAxisTitle As Object = accessor.prev.result.Obj
                    ' objAxisTitle is typed Object, so the property is set by late binding at run
                    ' time; the String is handed to that assignment as it is.
                    objAxisTitle.HorizontalAlignment = settingValue
                    ' After an assignment the result stays the previous element's result, so a
                    ' following step keeps working on the same axis title rather than on the value
                    ' just written.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objAxisTitle As Object = accessor.prev.result.Obj
                    ' A read returns whatever the late-bound property yields, and
                    ' ObjectType.Result wraps it as a generic object result.
                    Dim rAct_ As Object = objAxisTitle.HorizontalAlignment
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

        Public Class action_cellformat_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Only a previous result tagged with the cell-format type id selects this action.
                If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                If accessor.isSettingValue Then
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objCellFormat As Object = accessor.prev.result.Obj
                    objCellFormat.HorizontalAlignment = settingValue
                    ' Setting hands back the cell format's own result, not the assigned alignment
                    ' value.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objCellFormat As Object = accessor.prev.result.Obj
                    ' The read value is not converted here; it is wrapped as a generic object
                    ' whatever type the late-bound property returns.
                    Dim rAct_ As Object = objCellFormat.HorizontalAlignment
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

        Public Class action_charttitle_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ObjectType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' A chart-title result from the previous step is the sole trigger for this action.
                If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                If accessor.isSettingValue Then
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objChartTitle As Object = accessor.prev.result.Obj
                    ' Late-bound assignment on the chart title; a failure raised by the object
                    ' surfaces from Execute because nothing here catches it.
                    objChartTitle.HorizontalAlignment = settingValue
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objChartTitle As Object = accessor.prev.result.Obj
                    Dim rAct_ As Object = objChartTitle.HorizontalAlignment
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

        Public Class action_datalabel_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ObjectType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Matches ExcelDataLabelType.Id; the separate datalabels action below matches
                ' ExcelDataLabelsType.Id, so the two are selected independently.
                If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                If accessor.isSettingValue Then
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objDataLabel As Object = accessor.prev.result.Obj
                    objDataLabel.HorizontalAlignment = settingValue
                    ' Returning the previous result keeps the data label as the subject for the
                    ' next step in the chain.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objDataLabel As Object = accessor.prev.result.Obj
                    Dim rAct_ As Object = objDataLabel.HorizontalAlignment
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

        Public Class action_datalabels_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ObjectType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Uses ExcelDataLabelsType.Id rather than the single data-label id, so its own
                ' action is needed even though the body is identical.
                If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                If accessor.isSettingValue Then
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objDataLabels As Object = accessor.prev.result.Obj
                    objDataLabels.HorizontalAlignment = settingValue
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objDataLabels As Object = accessor.prev.result.Obj
                    ' Read branch: the property value is wrapped by ObjectType.Result and becomes
                    ' the new subject for any following step.
                    Dim rAct_ As Object = objDataLabels.HorizontalAlignment
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

        Public Class action_displayunitlabel_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ObjectType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Accepts only a display-unit-label result from the previous step.
                If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                If accessor.isSettingValue Then
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objDisplayUnitLabel As Object = accessor.prev.result.Obj
                    ' The same quote-processed String used by the other actions is assigned here
                    ' by late binding.
                    objDisplayUnitLabel.HorizontalAlignment = settingValue
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objDisplayUnitLabel As Object = accessor.prev.result.Obj
                    Dim rAct_ As Object = objDisplayUnitLabel.HorizontalAlignment
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

        Public Class action_range_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Selected when the previous element resolved to a range result.
                If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                If accessor.isSettingValue Then
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objRange As Object = accessor.prev.result.Obj
                    ' objRange is typed Object, so the assignment is resolved by name at run time
                    ' against the range object held in the previous result.
                    objRange.HorizontalAlignment = settingValue
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objRange As Object = accessor.prev.result.Obj
                    ' Whatever the range object reports for HorizontalAlignment is passed on
                    ' unchanged inside a generic object result.
                    Dim rAct_ As Object = objRange.HorizontalAlignment
                    accessor.result = ObjectType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

        Public Class action_style_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                ' Unlike the seven actions above, this one declares ExcelXlHAlignType.Id as its
                ' result type, matching the wrapper used when reading.
                MyBase.New("style", attributes, ExcelStyleType.Id, ExcelXlHAlignType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Only a previous result carrying the style type id selects this action.
                If accessor.prev.result.TypeId = ExcelStyleType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                If accessor.isSettingValue Then
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objStyle As Object = accessor.prev.result.Obj
                    objStyle.HorizontalAlignment = settingValue
                    ' Although a read produces an ExcelXlHAlignType result, a write still returns
                    ' the style's own result, so chaining after an assignment continues on the
                    ' style.
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objStyle As Object = accessor.prev.result.Obj
                    Dim rAct_ As Object = objStyle.HorizontalAlignment
                    ' ExcelXlHAlignType.Result is used instead of ObjectType.Result, so the read
                    ' value carries the alignment type, in line with the result type id given to
                    ' the base constructor.
                    accessor.result = ExcelXlHAlignType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

        Public Class action_textframe_horizontalalignment
            Inherits ElementResolverAction

            Public Sub New(ByVal attributes As ResolverActionAttributes)
                ' Like the style action, this one reports ExcelXlHAlignType.Id as its result type
                ' rather than the generic object type.
                MyBase.New("textframe", attributes, ExcelTextFrameType.Id, ExcelXlHAlignType.Id)

            End Sub

            Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
                ' Selected only when the preceding element resolved to a text-frame result.
                If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then Return True
                Return False
            End Function

            Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
                If accessor.isSettingValue Then
                    Dim settingValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                    Dim objTextFrame As Object = accessor.prev.result.Obj
                    ' The late-bound assignment receives the String exactly as produced by
                    ' ScriptUtils.UndoubleQuotes; nothing converts it to an alignment value here.
                    objTextFrame.HorizontalAlignment = settingValue
                    accessor.result = accessor.prev.result
                    accessor.resolved = True
                Else
                    Dim objTextFrame As Object = accessor.prev.result.Obj
                    Dim rAct_ As Object = objTextFrame.HorizontalAlignment
                    ' The read value is wrapped as an ExcelXlHAlignType result, matching the style
                    ' action and differing from the seven generic-object actions.
                    accessor.result = ExcelXlHAlignType.Result(rAct_)
                    accessor.resolved = True
                End If
                Return accessor.result
            End Function
        End Class

    End Class
