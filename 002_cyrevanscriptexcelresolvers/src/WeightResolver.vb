' Exposes a readable and writable Weight property on three Excel subjects: Border, Borders and
' LineFormat. InitializeMetadata registers one action per subject. Each action's CanHandle admits
' it only when the previous result has that subject's type id, so the subject decides which
' Execute runs. The border and borders actions read and write the value as an object, while the
' line-format action uses a double. SubjectTypeIds and ResultTypeIds list these types as
' comma-separated ids.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))> _
Public Class WeightResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The three actions are added in the order border, borders, lineformat. Each one matches a
        ' different subject type id.
        Dim action_border_weight As New action_border_weight(Nothing)
        Me._actions.Add(action_border_weight)
        Dim action_borders_weight As New action_borders_weight(Nothing)
        Me._actions.Add(action_borders_weight)
        Dim action_lineformat_weight As New action_lineformat_weight(Nothing)
        Me._actions.Add(action_lineformat_weight)
    End Sub


    Public Overrides ReadOnly Property Name As String
        Get
            Return "Weight"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject ids are joined with commas into one string, one id per action registered
            ' above.
            Return ExcelBorderType.Id & "," & _
                   ExcelBordersType.Id & "," & _
                   ExcelLineFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result ids cover the two result types the actions declare: ObjectType for border
            ' and borders, and DoubleType for lineformat.
            Return ObjectType.Id & "," & _
                   DoubleType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.weight"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "weight"
        End Get
    End Property


    Public Class action_border_weight : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The fourth constructor argument, ObjectType.Id, is this action's result type and
            ' matches the ObjectType.Result wrapping in Execute.
            MyBase.New("border", attributes, ExcelBorderType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' This action is accepted only after an element whose result carries the border type
            ' id.
            If accessor.prev.result.TypeId = ExcelBorderType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is passed through UndoubleQuotes and held as a String before the
                ' late-bound assignment.
                Dim nValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim br As Object = accessor.prev.result.Obj
                ' br is Object, so Weight is bound at run time on the border object.
                br.Weight = nValue
                ' A set returns the border itself as the result, keeping it available for further
                ' chained access.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                 Dim br As Object = accessor.prev.result.Obj
                 Dim attrVal As Object = br.Weight
                 ' A get wraps the current weight as an object-typed result rather than a numeric
                 ' one.
                 accessor.result = ObjectType.Result(attrVal)
                 accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Public Class action_borders_weight : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This is the collection counterpart of action_border_weight. It has the same setter
            ' and getter logic, keyed on the borders type id.
            MyBase.New("borders", attributes, ExcelBordersType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' It is accepted only when the previous result is a borders collection.
            If accessor.prev.result.TypeId = ExcelBordersType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim nValue As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim brs As Object = accessor.prev.result.Obj
                ' A single late-bound assignment on the collection object sets its Weight to the
                ' unquoted string value.
                brs.Weight = nValue
                ' After a set, the borders collection stays the result of the element.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                 Dim brs As Object = accessor.prev.result.Obj
                 Dim attrVal As Object = brs.Weight
                 accessor.result = ObjectType.Result(attrVal)
                 accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class


    Public Class action_lineformat_weight : Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' This action declares DoubleType as its result, unlike the two border actions, which
            ' declare ObjectType.
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, DoubleType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' It matches only a previous result tagged with the line-format type id.
            If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' DoubleVal is read here and assigned as a Double, unlike the other setters,
                ' which pass a String.
                Dim nValue As Double = accessor.value.DoubleVal
                Dim lf As Object = accessor.prev.result.Obj
                ' The Double value is assigned through late binding on the line-format object.
                lf.Weight = nValue
                ' A set yields the line-format object, so chained access continues on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                 Dim lf As Object = accessor.prev.result.Obj
                 Dim attrVal As Object = lf.Weight
                 ' A get wraps the weight as a double-typed result, matching the result type given
                 ' in the constructor.
                 accessor.result = DoubleType.Result(attrVal)
                 accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
