' Resolves msoScreenSize1024x768, used without arguments on a subject of the
' OfficeMsoScreenSizeType type, to the integer 4. The class is exported to MEF as an
' IElementResolver. Its one action is registered in InitializeMetadata; CanHandle limits it to
' accessors with no parameters, and Execute builds the value, stores it on the accessor, marks the
' accessor resolved and returns the value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoScreenSize1024x768Resolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoScreenSize1024x768"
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
            ' Formed from the parent id office.msoscreensize plus this name in lowercase.
            Return "office.msoscreensize.msoscreensize1024x768"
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
            ' Declined when the accessor has parameters.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 4, the lowest of the screen sizes here; the others run through 5, 6 and 7
            ' in the order 1152x882, 1152x900, 1280x1024.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
