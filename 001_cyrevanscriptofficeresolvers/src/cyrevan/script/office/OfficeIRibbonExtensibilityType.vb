' Exports one reference result type under IResultType, identified by
' "office.iribbonextensibility". It tags wrapped objects with that Id through its shared Result
' factory and inherits its matching rule unchanged.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeIRibbonExtensibilityType
    Inherits AbstractOfficeResultType

    ''' <summary>
    ''' TypeId forwards to the shared Id, so the string lives in one place and instance lookups
    ''' cannot drift from the factory's tag.
    ''' </summary>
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
            Return "office.iribbonextensibility"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " IRibbonExtensibility"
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
