' Exposes AddToSearchFolders on an Office scope-folder object to scripts as a call that takes no
' arguments and yields no value. The MEF-exported resolver registers a single action in
' InitializeMetadata. That action claims the element when the previous result is a scope folder,
' invokes the method by late binding, and resolves to an empty result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office.base


<Export(GetType(IElementResolver))>
Public Class AddToSearchFoldersResolver


    Inherits AbstractOfficeResolver

    Public Class action_scopefolder_addtosearchfolders
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("scopefolder", attributes, OfficeScopeFolderType.Id, EmptyType.Id)


        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeScopeFolderType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object


            ' Execute never inspects the argument count, so any arguments written in the script
            ' are ignored and the method is called with none.
            Dim sobj As Object = accessor.prev.result.Obj
            sobj.AddToSearchFolders()


            ' An EmptyType result is produced instead of the scope folder, which matches
            ' ResultTypeIds, so nothing usable follows this call in a chain.
            accessor.result = EmptyType.Result()
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()

        Dim action = New action_scopefolder_addtosearchfolders(ResolverActionAttributes.None)

        ' No parameters are registered, in line with Execute passing none.
        Me._actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "AddToSearchFolders"
        End Get
    End Property


    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeScopeFolderType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String

        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.addtosearchfolders"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String

        Get
            Return "addtosearchfolders"
        End Get
    End Property

End Class
