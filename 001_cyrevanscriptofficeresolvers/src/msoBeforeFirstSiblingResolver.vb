' Resolves msoBeforeFirstSibling, used without arguments on a subject of the
' MsoRelativeNodePosition type, to the integer 3. That type comes from
' MsoRelativeNodePositionResolver, so this constant is named as a member of it. The class is
' exported to MEF as an IElementResolver. Its one action is registered in InitializeMetadata;
' CanHandle lets it run only for accessors without parameters, and Execute then fills in the
' result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoBeforeFirstSiblingResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoBeforeFirstSibling"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoRelativeNodePositionType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Parent type id, a dot, then this name in lowercase.
            Return "office.msorelativenodeposition.msobeforefirstsibling"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The ids passed here mirror SubjectTypeIds and ResultTypeIds of the outer class.
            MyBase.New("noparam", attributes, OfficeMsoRelativeNodePositionType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 3, between msoAfterNode at 2 and msoAfterLastSibling at 4.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(3)
            accessor.result = result
            ' Marks the accessor resolved so the stored result is the one used.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
