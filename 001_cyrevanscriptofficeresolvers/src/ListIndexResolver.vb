' Gives scripts read and write access to the ListIndex of an Office command bar combo box as an
' Integer element. MEF exports the class as an IElementResolver, and InitializeMetadata registers
' its one action. The action is selected when the previous result carries the combo-box type id.
' Execute either writes the value supplied on the accessor or reads the current index, using late
' binding on the wrapped object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ListIndexResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarcombobox_listindex As New action_commandbarcombobox_listindex(ResolverActionAttributes.None)
        Me._actions.Add(action_commandbarcombobox_listindex)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ListIndex"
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
            Return "office.listindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ListIndexResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "listindex"
        End Get
    End Property

    Public Class action_commandbarcombobox_listindex
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Matching on the previous result's type id is the only test this action applies
            ' before Execute may run.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject, obj As Object
            ' Assignment writes the incoming integer to ListIndex and leaves the previous
            ' combo-box wrapper as the result, so further steps act on the same combo box.
            If accessor.isSettingValue Then
                Dim val As String
                val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                subject = accessor.prev.result.Obj
                subject.ListIndex = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' Reading wraps whatever ListIndex returns with IntegerType.Result; for example, a
                ' value of 3 yields an Integer result holding 3.
                subject = accessor.prev.result.Obj
                obj = subject.ListIndex
                accessor.result = IntegerType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
