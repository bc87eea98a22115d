' Exports one reference result type to MEF, keyed "office.iribboncontrol". TypeId returns the
' shared Id, the shared Result factory wraps an object with that tag, and matching is handed to
' AbstractOfficeResultType.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeIRibbonControlType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType() As Boolean
        Get
            ' Always True for this type, unlike the enum types in this document, which override
            ' IsEnumType instead and build results with a leading Nothing argument.
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.iribboncontrol"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " IRibbonControl"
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
