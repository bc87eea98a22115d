' Exports one enum result type to MEF under IResultType. IsEnumType is True, and the shared Result
' factory wraps a value as New Result(Nothing, o) tagged with Id "office.mailformat".
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMailFormatType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsEnumType() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.mailformat"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MailFormat"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' Nothing fills the first slot and the value goes second, rather than being passed as the
        ' sole argument as in the reference-type factories.
        Dim r As New Result(Nothing, o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class
End Namespace
