' Lets a script step read, and for some members also write, one Excel property on the object
' produced by the previous step, with one resolver class per property. Each resolver is exported
' through MEF as an IElementResolver and reports its property name, the type ids it accepts and
' yields, and its own id. In InitializeMetadata it adds one nested action to _actions for each
' subject type it accepts. At run time an action's CanHandle compares the previous step's result
' TypeId with its subject id, and Execute then either assigns the incoming value and passes the
' subject on unchanged, or reads the property and wraps it in the result type's Result.
' TextFrame2, TextFrame and TextRange only navigate, and TextRange accepts the TextFrame2 result,
' so those two steps chain.
Imports System
Imports System.ComponentModel.Composition
Imports System.ComponentModel.Composition.Hosting
Imports Microsoft.VisualBasic
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' The MEF Export attribute is what lets a composition container collect this class as an
''' IElementResolver part; each resolver below carries the same attribute for the same reason.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextFileTextQualifierResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the only action, so this resolver applies to query tables and to nothing else; the
    ''' action's subject id has to agree with SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' The 0 is handed to the action as its ResolverActionAttributes argument, the same value
        ' every resolver in this file passes.
        Dim query_textqualifier As New action_querytable_textfiletextqualifier(0)
        _actions.Add(query_textqualifier)
    End Sub

    ''' <summary>
    ''' The returned text is exactly the Excel property that the nested action reads and assigns.
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFileTextQualifier"
        End Get
    End Property

    ''' <summary>
    ''' A single subject id, served by the one action registered above.
    ''' </summary>
    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    ''' <summary>
    ''' This is the type of a read; a write hands back the query table instead, as Execute shows.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlTextQualifierType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so other code can name this resolver's id without an instance; TypeId returns the
    ''' same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textfiletextqualifier"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textfiletextqualifier"
        End Get
    End Property

    Class action_querytable_textfiletextqualifier
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Base arguments, in order: the "querytable" label, the attributes, the subject id and
            ' the result id; the last two repeat SubjectTypeIds and ResultTypeIds.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlTextQualifierType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' An exact comparison of type ids, so any other previous result, including other Excel
            ' types, gets False.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' A single Execute serves both directions, and isSettingValue decides whether the step
            ' assigns or reads.
            If accessor.isSettingValue Then
                ' The incoming value is taken as AnyVal and passed through
                ' ScriptUtils.UndoubleQuotes before being assigned, so the property receives the
                ' returned value rather than the raw script value.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.TextFileTextQualifier = val

                ' After a write the step yields the query table it started from, not the assigned
                ' value, so a following step in the same chain still works on that query table.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                ' Read branch: no value is taken from the accessor; only the property of the
                ' previous result is fetched.
                Dim obj = accessor.prev.result.Obj

                Dim val = obj.TextFileTextQualifier
                ' Wrapping the raw value gives the next step a result whose TypeId is
                ' ExcelXlTextQualifierType.Id, which is what later CanHandle checks compare
                ' against.
                accessor.result = ExcelXlTextQualifierType.Result(val)
                accessor.resolved = True
            End If

            ' Both branches store into accessor.result before this point, so the returned object
            ' is the one this call produced.
            Return accessor.result
        End Function
    End Class


End Class

''' <summary>
''' Same shape as the qualifier resolver: one action on query tables, with a plain string as the
''' result type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextFileThousandsSeparatorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The local keeps the name query_textqualifier, but the action it holds is the
        ' thousands-separator action.
        Dim query_textqualifier As New action_querytable_textfilethousandsseparator(0)
        _actions.Add(query_textqualifier)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFileThousandsSeparator"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is the generic string type, so a read yields an ordinary string result.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textfilethousandsseparator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textfilethousandsseparator"
        End Get
    End Property

    Class action_querytable_textfilethousandsseparator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is again the query table type, so a single action covers every subject
            ' this resolver advertises.
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result typed as a query table.
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Unlike the qualifier setter, this one reads the incoming value through StrVal
                ' before passing it to ScriptUtils.UndoubleQuotes.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim obj = accessor.prev.result.Obj
                obj.TextFileThousandsSeparator = val

                ' As with the other setters, the step yields the query table again, so assignments
                ' can be followed by further steps on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj

                Dim val = obj.TextFileThousandsSeparator
                ' StringType.Result wraps whatever the property returns, so the next step sees
                ' StringType.Id as the TypeId.
                accessor.result = StringType.Result(val)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' One action on query tables, with a Boolean result type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextFileTrailingMinusNumbersResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim query_textqualifier As New action_querytable_textfiletrailingminusnumbers(0)
        _actions.Add(query_textqualifier)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFileTrailingMinusNumbers"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Reads yield the generic Boolean type.
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textfiletrailingminusnumbers"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textfiletrailingminusnumbers"
        End Get
    End Property

    Class action_querytable_textfiletrailingminusnumbers
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is taken through BooleanVal and passed through the same
                ' ScriptUtils.UndoubleQuotes call as the other setters before assignment.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj = accessor.prev.result.Obj
                obj.TextFileTrailingMinusNumbers = val

                ' The subject, not the assigned flag, becomes this step's result.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj

                Dim val = obj.TextFileTrailingMinusNumbers
                ' The property value is wrapped as a BooleanType result for the next step.
                accessor.result = BooleanType.Result(val)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' One action on query tables, yielding the text visual layout type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextFileVisualLayoutResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim query_textqualifier As New action_querytable_textfilevisuallayout(0)
        _actions.Add(query_textqualifier)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFileVisualLayout"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type id is ExcelXlTextVisualLayoutTypeType.Id, and Execute wraps reads
            ' with the Result method of that same type.
            Return ExcelXlTextVisualLayoutTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textfilevisuallayout"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textfilevisuallayout"
        End Get
    End Property

    Class action_querytable_textfilevisuallayout
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, ExcelXlTextVisualLayoutTypeType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelQueryTableType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As in the qualifier setter, the value arrives as AnyVal and goes through
                ' ScriptUtils.UndoubleQuotes before assignment.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.TextFileVisualLayout = val

                ' The step yields the query table it was given.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj

                Dim val = obj.TextFileVisualLayout
                ' The read value becomes an ExcelXlTextVisualLayoutTypeType result.
                accessor.result = ExcelXlTextVisualLayoutTypeType.Result(val)
                accessor.resolved = True

            End If

            Return accessor.result
        End Function
    End Class

End Class

''' <summary>
''' The only resolver here with three subjects; each one has its own nested action, and every action
''' yields the same TextFrame2 result type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextFrame2Resolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action per subject type. Because each CanHandle tests a different id, at most one of
    ''' them matches a given previous result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim res_chart_textframe2 As New action_chartformat_textframe2(0)
        _actions.Add(res_chart_textframe2)

        Dim res_shape_textframe2 As New action_shape_textframe2(0)
        _actions.Add(res_shape_textframe2)

        Dim res_shaperange_textframe2 As New action_shaperange_textframe2(0)
        _actions.Add(res_shaperange_textframe2)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFrame2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined list of the three subject ids, in the same order as the actions are
            ' added: chart format, shape, shape range.
            Return ExcelChartFormatType.Id + "," + ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelTextFrame2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textframe2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textframe2"
        End Get
    End Property

    Class action_chartformat_textframe2
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Labelled "chartformat"; subject and result ids follow the same argument order as in
            ' the other actions.
            MyBase.New("chartformat", attributes, ExcelChartFormatType.Id, ExcelTextFrame2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelChartFormatType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Read-only: Execute never looks at isSettingValue and only fetches TextFrame2 from
            ' the chart format object.
            Dim obj = accessor.prev.result.Obj
            Dim val = obj.TextFrame2
            ' Giving the result ExcelTextFrame2Type is what lets TextRangeResolver, which accepts
            ' only that type, come next in the chain.
            accessor.result = ExcelTextFrame2Type.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Class action_shape_textframe2
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelTextFrame2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the previous step produced a single shape; shape ranges go to the
            ' action below.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Same read as for chart formats, now on a shape, and it produces the same result
            ' type.
            Dim val = obj.TextFrame2
            accessor.result = ExcelTextFrame2Type.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Class action_shaperange_textframe2
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelTextFrame2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a shape range result, which keeps this action apart from the
            ' single-shape action.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The TextFrame2 read on a shape range is also wrapped as ExcelTextFrame2Type, so all
            ' three subjects lead to the same next steps.
            Dim val = obj.TextFrame2
            accessor.result = ExcelTextFrame2Type.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' Two subjects, shape and shape range, each with one action, and both yield the TextFrame type.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextFrameResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim res_shape_textframe As New action_shape_textframe(0)
        _actions.Add(res_shape_textframe)

        Dim res_shaperange_textframe As New action_shaperange_textframe(0)
        _actions.Add(res_shaperange_textframe)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextFrame"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Comma-joined ids in the order the two actions are added.
            Return ExcelShapeType.Id + "," + ExcelShapeRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelTextFrameType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textframe"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textframe"
        End Get
    End Property

    Class action_shape_textframe
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shape", attributes, ExcelShapeType.Id, ExcelTextFrameType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a previous result typed as a single shape.
            If accessor.prev.result.TypeId = ExcelShapeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Read-only fetch of TextFrame. The result type is ExcelTextFrameType, not
            ' ExcelTextFrame2Type, so TextRangeResolver's action returns False after this step.
            Dim val = obj.TextFrame
            accessor.result = ExcelTextFrameType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Class action_shaperange_textframe
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("shaperange", attributes, ExcelShapeRangeType.Id, ExcelTextFrameType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matches only a shape range result.
            If accessor.prev.result.TypeId = ExcelShapeRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' The same TextFrame read on a shape range, wrapped in the same result type as the
            ' shape case.
            Dim val = obj.TextFrame
            accessor.result = ExcelTextFrameType.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' One action on format conditions that both reads and assigns TextOperator.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextOperatorResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim formatcondition_textop As New action_formatcondition_textoperator(0)
        _actions.Add(formatcondition_textop)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextOperator"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Unlike the TextFile resolvers, the subject here is a format condition and not a
            ' query table.
            Return ExcelFormatConditionType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' Reads yield the contains-operator type.
            Return ExcelXlContainsOperatorType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textoperator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textoperator"
        End Get
    End Property

    Class action_formatcondition_textoperator
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, ExcelXlContainsOperatorType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only when the previous result is a format condition.
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As in the other enumeration setters, the value is taken as AnyVal and passed
                ' through ScriptUtils.UndoubleQuotes before assignment.
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim obj = accessor.prev.result.Obj
                obj.TextOperator = val

                ' The format condition is passed on unchanged, so further steps can keep working
                ' on it after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True

            Else
                Dim obj = accessor.prev.result.Obj

                Dim val = obj.TextOperator
                ' The operator value read from the format condition is wrapped as an
                ' ExcelXlContainsOperatorType result.
                accessor.result = ExcelXlContainsOperatorType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class

''' <summary>
''' The only resolver here whose subject is itself produced by another resolver in this file. For
''' example, a chain of shape, then TextFrame2, then TextRange passes through ExcelShapeType,
''' ExcelTextFrame2Type and OfficeTextRange2Type in turn.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class TextRangeResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' One action, reached only from a TextFrame2 result.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim res_textframe2_textrange As New action_textframe2_textrange(0)
        _actions.Add(res_textframe2_textrange)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextRange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Only the TextFrame2 type is accepted, so a TextFrame result cannot lead here.
            Return ExcelTextFrame2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result type comes from the office namespace rather than an Excel-specific type.
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textrange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textrange"
        End Get
    End Property

    Class action_textframe2_textrange
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Labelled "textframe2" after its subject; the subject and result ids repeat
            ' SubjectTypeIds and ResultTypeIds.
            MyBase.New("textframe2", attributes, ExcelTextFrame2Type.Id, OfficeTextRange2Type.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' True only for a previous result of ExcelTextFrame2Type.
            If accessor.prev.result.TypeId = ExcelTextFrame2Type.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Read-only: the text range is fetched from the TextFrame2 object, and no assignment
            ' branch exists.
            Dim val = obj.TextRange
            ' Wrapping the value as OfficeTextRange2Type sets the TypeId that the next step's
            ' actions will compare against.
            accessor.result = OfficeTextRange2Type.Result(val)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
