' Lets a script call RefreshPane on a smart document object. The outer class describes the member
' to the engine: it takes a SmartDocument subject and yields the empty type. InitializeMetadata
' registers a single action for it. That action's CanHandle accepts the element only when the
' previous chain element produced a SmartDocument. Its Execute then invokes the method late-bound
' and records an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported through MEF under IElementResolver so composition can find it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class RefreshPaneResolver
    Inherits AbstractOfficeResolver

    ' Methods
    Protected Overrides Sub InitializeMetadata()
        MyClass._actions.Add(New action_smartdocument_refreshpane(ResolverActionAttributes.None))
    End Sub


    ' Properties
    Public Overrides ReadOnly Property Name As String
        Get
            Return "RefreshPane"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeSmartDocumentType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The empty type says the call yields no usable value, which matches what Execute
            ' stores.
            Return EmptyType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "office.refreshpane"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return RefreshPaneResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "refreshpane"
        End Get
    End Property

    ' Nested Types
    Public Class action_smartdocument_refreshpane
        Inherits ElementResolverAction
        ' Methods
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("smartdocument", attributes, OfficeSmartDocumentType.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Dispatch rests solely on the previous result's type id; the other arguments are
            ' ignored.
            If (accessor.prev.result.TypeId = OfficeSmartDocumentType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim subject As Object = accessor.prev.result.Obj
            ' Late-bound call on Object; an exception from the subject propagates before resolved
            ' is set.
            Call subject.RefreshPane()

            ' The stored result is the empty value rather than the smart document, consistent with
            ' ResultTypeIds.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function

    End Class

End Class
