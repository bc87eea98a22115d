' Declares two result types for blog extensibility objects, each exported through MEF under the
' IResultType contract so a composition container can collect them without explicit registration.
' Both classes follow one pattern. A shared Id string identifies the type, and the TypeId instance
' property returns that same string. The shared Result factory wraps any object and stamps it with
' that Id. Both report themselves as reference types and leave type matching to the base class.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeIBlogExtensibilityType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.iblogextensibility"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Concatenation yields "Office IBlogExtensibility", the same form that other types in
            ' this document write as one literal.
            Return "Office" & " IBlogExtensibility"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeIBlogPictureExtensibilityType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.iblogpictureextensibility"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " IBlogPictureExtensibility"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(o)
        ' TypeId is set before the return, so the caller always receives a result already tagged
        ' "office.iblogpictureextensibility".
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

End Namespace
