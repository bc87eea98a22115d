' Exposes the Separator property of data labels to scripts. One action handles a single data label
' and one handles a data labels collection. Each Execute assigns or reads depending on
' accessor.isSettingValue. An assignment stores the processed value and yields the subject again.
' A read wraps the property value with ObjectType.Result. InitializeMetadata registers both
' actions with no parameters, since the property is read or assigned rather than called.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> Public Class SeparatorResolver : Inherits AbstractExcelResolver
    Public Class action_datalabel_separator : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabel", attributes, ExcelDataLabelType.Id, ObjectType.Id)
        End Sub
        ''' <summary>
        ''' Applies only when the preceding result is typed as a single data label.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' The same action serves both directions; isSettingValue decides whether the accessor
        ''' carries a value to store.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '赋值
                ' The script's value is read through AnyVal and passed through
                ' ScriptUtils.UndoubleQuotes before it is stored.
                Dim p = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim r = accessor.prev.result.Obj

                r.Separator = p
                ' After an assignment, the step's result is the data label itself, not the value
                ' just assigned.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim r = accessor.prev.result.Obj
                ' On the read path, the current separator is fetched and wrapped as a generic
                ' object result.
                Dim v = r.Separator
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    Public Class action_datalabels_separator : Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("datalabels", attributes, ExcelDataLabelsType.Id, ObjectType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelDataLabelsType.Id Then
                Return True
            End If
            Return False
        End Function
        ''' <summary>
        ''' Same assign-or-read logic as the single-label action, applied to the collection's
        ''' object.
        ''' </summary>
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then '赋值
                Dim p = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim r = accessor.prev.result.Obj

                r.Separator = p
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim r = accessor.prev.result.Obj
                Dim v = r.Separator
                accessor.result = ObjectType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
    ''' <summary>
    ''' Two separate actions are registered so that each subject type id has its own CanHandle
    ''' match.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action_datalabel_separator As New action_datalabel_separator(Nothing)
        Me._actions.Add(action_datalabel_separator)

        Dim action_datalabels_separator As New action_datalabels_separator(Nothing)
        Me._actions.Add(action_datalabels_separator)


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Separator"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Lists the two subject type ids that the actions' CanHandle methods test.
            Return ExcelDataLabelType.Id + "," + ExcelDataLabelsType.Id
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.separator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "separator"
        End Get
    End Property
End Class
