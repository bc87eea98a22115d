' Lets a script call RemoveItem on a command bar combo box, passing an index. InitializeMetadata
' builds the action, declares one Index parameter of integer type and registers it. CanHandle
' accepts the element only when the previous result is a combo box. Execute parses the first
' accessor argument and hands it to the late-bound RemoveItem. It then stores an empty result and
' marks the element resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported via MEF under IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RemoveItemResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        Dim a1 As New action_commandbarcombobox_removeitem(ResolverActionAttributes.None)
        ' Declares the single Index parameter with the integer type id; Execute picks its value up
        ' from param1.
        a1.Add(New ElementResolverParameter("Index", IntegerType.Id, False))
        MyClass._actions.Add(a1)
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "RemoveItem"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeCommandBarComboBoxType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.removeitem"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return RemoveItemResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "removeitem"
        End Get
    End Property

    ' Nested Types
    Public Class action_commandbarcombobox_removeitem
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("commandbarcombobox", attributes, OfficeCommandBarComboBoxType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The subject's type id alone decides; the index argument is not examined here.
            If (accessor.prev.result.TypeId = OfficeCommandBarComboBoxType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' param1 is parsed by ParseAccessorParam and passed on as is, so a script giving 2
            ' leads to RemoveItem being called with the parsed 2.
            Dim v1 As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
            ' Late-bound call on Object; an out-of-range index fails inside the subject, before
            ' resolved is set.
            subject.RemoveItem(v1)

            ' The combo box is not carried forward; the element's value is the empty result.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
