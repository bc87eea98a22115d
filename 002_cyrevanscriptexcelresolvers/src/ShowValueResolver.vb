' Exposes a boolean ShowValue property on three subject kinds: databars, a single data label and a
' data labels collection. Each kind has its own nested action, and all three are registered in
' InitializeMetadata. The action's CanHandle checks the preceding result's type id. Execute then
' reads or writes ShowValue on the wrapped object. The three Execute bodies are identical, so the
' actions differ only in the key and subject type id given to the base constructor. Writes return
' the subject and reads return a boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class ShowValueResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' Databar case; the base constructor gets the databar key, ExcelDatabarType.Id as subject and
    ''' BooleanType.Id as result.
    ''' </summary>
    Public Class action_databar_showvalue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("databar", attributes, ExcelDatabarType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only databar results pass, so Execute assumes Obj exposes ShowValue.
            If accessor.prev.result.TypeId = ExcelDatabarType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' On assignment the value from BooleanVal is written through Obj and the accessor
            ' result stays the databar, so the expression evaluates to the subject rather than to
            ' the boolean.
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowValue = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On read the flag is wrapped by BooleanType.Result; resolved is set on both
                ' branches.
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowValue
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Single data label case; it matches ExcelDataLabelType results, and the plural data labels
    ''' collection has its own action below.
    ''' </summary>
    Public Class action_datalabel_showvalue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The gate uses the singular data label type id, so the collection type id is not
            ' matched here.
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowValue = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowValue
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Data labels collection case, selected by ExcelDataLabelsType.Id; ShowValue is read or
    ''' written on the collection object as a whole.
    ''' </summary>
    Public Class action_datalabels_showvalue
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim value = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                With accessor.prev.result.Obj
                    .ShowValue = value
                End With
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                With accessor.prev.result.Obj
                    Dim AutoFit = .ShowValue
                    accessor.result = BooleanType.Result(AutoFit)
                    accessor.resolved = True
                End With
            End If
            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' The three actions are built with attribute value 0 and added in the order databar, data
    ''' label, data labels, and SubjectTypeIds lists the ids in that same order.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_databar_showvalue(0)
        _actions.Add(action)

        Dim dataLabelAction As New action_datalabel_showvalue(0)
        _actions.Add(dataLabelAction)

        Dim dataLabelsAction As New action_datalabels_showvalue(0)
        _actions.Add(dataLabelsAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowValue"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The three subject ids are joined with commas and no spaces, for example the databar
            ' id, then the data label id, then the data labels id, one for each registered action.
            Return ExcelDatabarType.Id & "," & ExcelDataLabelType.Id & "," & ExcelDataLabelsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.showvalue"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showvalue"
        End Get
    End Property
End Class
