' Exports one reference result type to MEF under IResultType, keyed "office.languagesettings".
' TypeId returns that Id, Result wraps an object and stamps it, and IsTypeFor defers to the base
' class.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office

''' <summary>
''' Without this Export attribute, a container importing IResultType would not find this type, even
''' though the class still compiles.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeLanguageSettingsType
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
            Return "office.languagesettings"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office LanguageSettings"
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
End Namespace
