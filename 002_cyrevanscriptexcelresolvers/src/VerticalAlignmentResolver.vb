' Exposes the vertical alignment property of nine kinds of Excel objects to the script engine as
' one exported resolver. The resolver advertises which subject and result type ids it covers, and
' InitializeMetadata fills the shared _actions list with one nested action per subject type. When
' a step runs, an action's CanHandle checks the type id of the previous step's result. Execute
' then either reads VerticalAlignment from that object and wraps it as a new result, or writes a
' string value to it and passes the same object on. Every action reads its input from
' accessor.prev and reports back through accessor.result and accessor.resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' The MEF Export attribute publishes the class under the IElementResolver contract, so a
''' composition container can find it without a direct reference; without it, no import of that
''' contract would see this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class VerticalAlignmentResolver
    Inherits AbstractExcelResolver

    Public Overrides ReadOnly Property Name As String
        Get
            Return "VerticalAlignment"
        End Get
    End Property


    ''' <summary>
    ''' Argument {0} is the comma separator and {1} to {9} are the nine subject ids, so the string
    ''' is the axis title id, a comma, the cell format id, and so on up to the text frame id, with
    ''' eight commas in all. Adding a subject type means adding a placeholder, an argument and a
    ''' matching action in InitializeMetadata.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return _
                String.Format("{1}{0}{2}{0}{3}{0}{4}{0}{5}{0}{6}{0}{7}{0}{8}{0}{9}", _
                    ",", _
                    ExcelAxisTitleType.Id, _
                    ExcelCellFormatType.Id, _
                    ExcelChartTitleType.Id, _
                    ExcelDataLabelType.Id, _
                    ExcelDataLabelsType.Id, _
                    ExcelDisplayUnitLabelType.Id, _
                    ExcelRangeType.Id, _
                    ExcelStyleType.Id, _
                    ExcelTextFrameType.Id)
        End Get
    End Property


    ''' <summary>
    ''' Two result ids joined the same way: ObjectType for actions that return a plain wrapped
    ''' value, and ExcelXlVAlignType for the style and text frame actions, which wrap the value in
    ''' that type instead.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return String.Format("{1}{0}{2}", ",", ObjectType.Id, ExcelXlVAlignType.Id)
        End Get
    End Property


    ''' <summary>
    ''' Shared, so other code can name this resolver's type id without an instance; TypeId returns
    ''' the same property, which keeps the two from drifting apart.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.verticalalignment"
        End Get
    End Property


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "verticalalignment"
        End Get
    End Property


    ''' <summary>
    ''' Registers nine actions, each built with attribute value 0, one for each id listed in
    ''' SubjectTypeIds. A subject id listed there without an action here would have no action whose
    ''' CanHandle accepts it.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_axistitle_verticalalignment = New action_axistitle_verticalalignment(0)
        _actions.Add(action_axistitle_verticalalignment)
        Dim action_cellformat_verticalalignment = New action_cellformat_verticalalignment(0)
        _actions.Add(action_cellformat_verticalalignment)
        Dim action_charttitle_verticalalignment = New action_charttitle_verticalalignment(0)
        _actions.Add(action_charttitle_verticalalignment)
        Dim action_datalabel_verticalalignment = New action_datalabel_verticalalignment(0)
        _actions.Add(action_datalabel_verticalalignment)
        Dim action_datalabels_verticalalignment = New action_datalabels_verticalalignment(0)
        _actions.Add(action_datalabels_verticalalignment)
        Dim action_displayunitlabel_verticalalignment = New action_displayunitlabel_verticalalignment(0)
        _actions.Add(action_displayunitlabel_verticalalignment)
        Dim action_range_verticalalignment = New action_range_verticalalignment(0)
        _actions.Add(action_range_verticalalignment)
        Dim action_style_verticalalignment = New action_style_verticalalignment(0)
        _actions.Add(action_style_verticalalignment)
        Dim action_textframe_verticalalignment = New action_textframe_verticalalignment(0)
        _actions.Add(action_textframe_verticalalignment)
    End Sub


    ''' <summary>
    ''' Axis title action. The base constructor receives the action name, the attributes, the one
    ''' subject type id it accepts and the result type id it produces.
    ''' </summary>
    Public Class action_axistitle_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("axistitle", attributes, ExcelAxisTitleType.Id, ObjectType.Id)
        End Sub


        ''' <summary>
        ''' Accepts the step only when the previous step's result carries the axis title type id, so
        ''' this action never runs against an object of another type.
        ''' </summary>
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelAxisTitleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Chooses between writing and reading from accessor.isSettingValue; both paths set
        ''' accessor.resolved to True and the method returns whatever was stored in accessor.result.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The script value is passed through ScriptUtils.UndoubleQuotes and kept as a
                ' String, so any conversion to an alignment value is left to the receiving
                ' object's VerticalAlignment setter.
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAlignment = verticalalignmentStr

                ' A set hands back the previous result unchanged, so a following step still works
                ' on the same axis title rather than on the value just assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                ' A get wraps the raw property value with ObjectType.Result, matching the result
                ' type passed to the base constructor.
                accessor.result = ObjectType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Cell format counterpart of the axis title action, with the same read and write paths keyed
    ''' on the cell format type id.
    ''' </summary>
    Public Class action_cellformat_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("cellformat", attributes, ExcelCellFormatType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only a previous result typed as ExcelCellFormatType passes; every other type id
            ' falls to the False branch.
            If accessor.prev.result.TypeId = ExcelCellFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAlignment = verticalalignmentStr

                ' As with the other actions, the set path keeps the cell format object as the
                ' current result for chaining.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                accessor.result = ObjectType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Chart title counterpart; reads are also returned as an ObjectType result.
    ''' </summary>
    Public Class action_charttitle_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("charttitle", attributes, ExcelChartTitleType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartTitleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' Same two-way logic: a set writes the unquoted string and keeps the chart title as the
        ''' result, a get wraps the property value.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAlignment = verticalalignmentStr

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                accessor.result = ObjectType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Action for a single data label; the plural data labels type has a separate id and therefore
    ''' needs its own action below.
    ''' </summary>
    Public Class action_datalabel_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matches only the single data label type id, so a data labels collection result is
            ' left to the next action.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAlignment = verticalalignmentStr

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                accessor.result = ObjectType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Action for the data labels collection, registered separately because its type id differs
    ''' from the single label's.
    ''' </summary>
    Public Class action_datalabels_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        ''' <summary>
        ''' The set path writes one string to the collection object's VerticalAlignment; the get
        ''' path wraps whatever that member returns.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAlignment = verticalalignmentStr

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                accessor.result = ObjectType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Display unit label counterpart, declaring ObjectType as its result type.
    ''' </summary>
    Public Class action_displayunitlabel_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("displayunitlabel", attributes, ExcelDisplayUnitLabelType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result whose type id is the display unit label id.
            If accessor.prev.result.TypeId = ExcelDisplayUnitLabelType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAlignment = verticalalignmentStr

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                accessor.result = ObjectType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Range counterpart; it accepts only a previous result typed as ExcelRangeType.
    ''' </summary>
    Public Class action_range_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                ' The unquoted string is assigned to the range object's VerticalAlignment, and the
                ' range result is returned so further steps can continue on it.
                obj.VerticalAlignment = verticalalignmentStr

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                ' Reads return an ObjectType result rather than a typed alignment value, like the
                ' earlier six actions.
                accessor.result = ObjectType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Style action. Unlike the earlier actions, it declares ExcelXlVAlignType as its result type.
    ''' </summary>
    Public Class action_style_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id, ExcelXlVAlignType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelStyleType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAlignment = verticalalignmentStr

                ' The set path still returns the style's own result, so the typed alignment result
                ' below applies only to reads.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                ' Wraps the value with ExcelXlVAlignType.Result instead of ObjectType.Result,
                ' keeping the read result in line with the result type given to the constructor.
                accessor.result = ExcelXlVAlignType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class


    ''' <summary>
    ''' Text frame action, which also declares ExcelXlVAlignType as its result type, the same as the
    ''' style action.
    ''' </summary>
    Public Class action_textframe_verticalalignment
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("textframe", attributes, ExcelTextFrameType.Id, ExcelXlVAlignType.Id)
        End Sub


        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as ExcelTextFrameType; it does not accept a
            ' TextFrame2 result.
            If accessor.prev.result.TypeId = ExcelTextFrameType.Id Then
                Return True
            Else
                Return False
            End If
        End Function


        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim verticalalignmentStr As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.VerticalAlignment = verticalalignmentStr

                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim verticalalignment = obj.VerticalAlignment

                ' Typed wrap with ExcelXlVAlignType.Result, matching this action's declared result
                ' type.
                accessor.result = ExcelXlVAlignType.Result(verticalalignment)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class
End Class
