' Resolves msoScreenSize1152x900, used without arguments on an OfficeMsoScreenSizeType subject, to
' the integer 6. The class is exported through MEF as an IElementResolver. InitializeMetadata adds
' its single action; CanHandle lets it run only when there are no parameters, and Execute builds
' the value, stores it on the accessor and returns it, with the accessor marked resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoScreenSize1152x900Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoScreenSize1152x900"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoScreenSizeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Built from the parent type id plus this name in lowercase.
            Return "office.msoscreensize.msoscreensize1152x900"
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
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Any parameters make the action decline.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 6, after 1152x882 at 5 and before 1280x1024 at 7.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
