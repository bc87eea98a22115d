' Gives scripts read and write access to the ListHeaderCount of an Office command bar combo box as
' an Integer element. MEF exports the class as an IElementResolver. InitializeMetadata registers a
' single action. That action's CanHandle matches a previous result with the combo-box type id, and
' Execute branches on whether the accessor is assigning a value or reading one.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ListHeaderCountResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarcombobox_listheadercount As New action_commandbarcombobox_listheadercount(ResolverActionAttributes.None)
        Me._actions.Add(action_commandbarcombobox_listheadercount)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ListHeaderCount"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarComboBoxType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.listheadercount"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ListHeaderCountResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "listheadercount"
        End Get
    End Property

    Public Class action_commandbarcombobox_listheadercount
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The previous step's type id decides the match; this is the same id passed to the
            ' base constructor and returned by SubjectTypeIds.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject, obj As Object
            ' On assignment the incoming integer is written to the wrapped combo box, and the
            ' previous wrapper becomes the result so the chain stays on that combo box.
            If accessor.isSettingValue Then
                Dim val As String
                val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                subject = accessor.prev.result.Obj
                subject.ListHeaderCount = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' For example, if ListHeaderCount is 2, the read path stores IntegerType.Result of
                ' 2 on the accessor and returns it.
                subject = accessor.prev.result.Obj
                obj = subject.ListHeaderCount
                accessor.result = IntegerType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
