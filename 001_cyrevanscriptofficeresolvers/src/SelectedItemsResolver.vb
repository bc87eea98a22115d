' Exposes SelectedItems as a script step on a file dialog value. It reads the wrapped object's
' SelectedItems member and wraps it as a file-dialog selected-items value. Unlike the other
' resolvers here, it derives from AbstractOfficeCollectionResolver. InitializeMetadata registers
' one action without parameters. CanHandle accepts only a previous result typed
' OfficeFileDialogType.Id, and Execute does the read and records the result on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.metadata
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class SelectedItemsResolver
    Inherits AbstractOfficeCollectionResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action As action_filedialog_selecteditems

        ' No parameters are registered, so Execute reads no accessor params.
        action = New action_filedialog_selecteditems(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "SelectedItems"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFileDialogType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeFileDialogSelectedItemsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.selecteditems"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "selecteditems"
        End Get
    End Property

    Public Class action_filedialog_selecteditems
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, OfficeFileDialogSelectedItemsType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj

            ' Late bound: SelectedItems is resolved by name on the runtime object, so the call
            ' works whether the member is a property or a parameterless method.
            Dim obj1 As Object = obj.SelectedItems()

            ' The wrapped value is typed OfficeFileDialogSelectedItemsType, matching ResultTypeIds
            ' and the action's declared result.
            accessor.result = OfficeFileDialogSelectedItemsType.Result(obj1)
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
