' Reads the ListCount of an Office command bar combo box and returns it to scripts as an Integer
' element. MEF exports the class as an IElementResolver, and InitializeMetadata registers its one
' action. The action's CanHandle accepts a step when the previous result carries the combo-box
' type id. Execute then reads ListCount by late binding and wraps the value with
' IntegerType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ListCountResolver
    Inherits AbstractOfficeResolver

    Public Sub New()
    End Sub
    Protected Overrides Sub InitializeMetadata()
        Dim action_commandbarcombobox_listcount As New action_commandbarcombobox_listcount(ResolverActionAttributes.None)
        Me._actions.Add(action_commandbarcombobox_listcount)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ListCount"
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
            Return "office.listcount"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return ListCountResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "listcount"
        End Get
    End Property

    Public Class action_commandbarcombobox_listcount
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject and result ids given here must agree with SubjectTypeIds and
            ' ResultTypeIds, which advertise the same pair.
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Selection depends only on the type id of the previous step's result, so any earlier
            ' step that yields the combo-box type can lead here.
            If accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim subject, obj As Object
            ' Execute has no assignment branch; it reads the count from the wrapped object, stores
            ' the wrapped integer on the accessor and returns it.
            subject = accessor.prev.result.Obj
            obj = subject.ListCount
            accessor.result = IntegerType.Result(obj)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
