' Resolves msoScreenSize1152x882, used without arguments on an OfficeMsoScreenSizeType subject, to
' the integer 5. MEF finds the class through its IElementResolver export. InitializeMetadata
' registers one action: CanHandle accepts only accessors without parameters, and Execute creates a
' new result on each call, stores it on the accessor, marks the accessor resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoScreenSize1152x882Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoScreenSize1152x882"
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
            ' Parent id office.msoscreensize, a dot, and this name in lowercase.
            Return "office.msoscreensize.msoscreensize1152x882"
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
            ' The ids passed here match SubjectTypeIds and ResultTypeIds above.
            MyBase.New("noparam", attributes, OfficeMsoScreenSizeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 5, between msoScreenSize1024x768 at 4 and msoScreenSize1152x900 at 6.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(5)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
