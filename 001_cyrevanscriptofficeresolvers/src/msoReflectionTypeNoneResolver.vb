' Resolves msoReflectionTypeNone, used without arguments on a MsoReflectionType-typed subject, to
' the integer 0. MsoReflectionTypeResolver yields that subject type, so this constant is named as
' its member. The class is exported to MEF as an IElementResolver. InitializeMetadata adds one
' action: CanHandle accepts only accessors without parameters, and Execute stores the value on the
' accessor and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class msoReflectionTypeNoneResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.noparam))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "msoReflectionTypeNone"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeMsoReflectionTypeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' Formed by adding this name in lowercase to the parent type id.
            Return "office.msoreflectiontype.msoreflectiontypenone"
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
            MyBase.New("noparam", attributes, OfficeMsoReflectionTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Declines whenever any parameters are present.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Fixed at 0, while msoReflectionTypeMixed gives -2.
            Dim result As cyrevan.script.common.Result = IntegerType.Result(0)
            accessor.result = result
            ' The accessor is marked resolved as well as receiving the result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
