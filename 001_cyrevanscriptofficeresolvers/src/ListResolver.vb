' Reads or writes one entry of an Office command bar combo box's List as a String element, chosen
' by an Integer Index argument. MEF exports the class as an IElementResolver. InitializeMetadata
' registers a single action together with its Index parameter. The action's CanHandle matches a
' previous result with the combo-box type id. Execute parses the index from the accessor and uses
' it in both the read and the write path.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ListResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarcombobox_list As New action_commandbarcombobox_list(ResolverActionAttributes.None)
        ' Declares the Index argument as an Integer; Execute reads the supplied value back from
        ' accessor.param1.
        Dim param1 As New ElementResolverParameter("Index", IntegerType.Id, False)
        action_commandbarcombobox_list.Add(param1)
        Me._actions.Add(action_commandbarcombobox_list)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "List"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeCommandBarComboBoxType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.list"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ListResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "list"
        End Get
    End Property

    Public Class action_commandbarcombobox_list
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id is checked here; the Index argument is not
            ' examined until Execute.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject, obj As Object
            Dim Index As Object
            ' On assignment the string is stored at the parsed index through the late-bound
            ' indexed List property, and the previous wrapper stays as the result so the chain
            ' remains on the combo box.
            If accessor.isSettingValue Then
                Dim val As String
                val = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                subject = accessor.prev.result.Obj
                Index = ScriptUtils.ParseAccessorParam(accessor.param1)
                subject.List(Index) = val
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                ' On read, the entry at the parsed index is wrapped with StringType.Result; for
                ' example, index 1 returns the text held at position 1 of the list.
                subject = accessor.prev.result.Obj
                Index = ScriptUtils.ParseAccessorParam(accessor.param1)
                obj = subject.List(Index)
                accessor.result = StringType.Result(obj)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
