' Exports one reference result type under the IResultType contract, keyed "office.ictpfactory".
' The shared Result factory wraps an object and tags it with that key, and IsTypeFor defers to the
' base class.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeICTPFactoryType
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
            Return "office.ictpfactory"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " ICTPFactory"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(o)
        ' TypeId is assigned before the return, so every result from this factory carries
        ' "office.ictpfactory".
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

End Namespace
