' Exports one reference result type to MEF, keyed "office.iribbonui". The shared Result factory
' wraps an object and stamps that key, TypeId returns the same key, and IsTypeFor relies on the
' base class.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeIRibbonUIType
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
            Return "office.iribbonui"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " IRibbonUI"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Delegates unchanged; as written, this type claims whatever objects AbstractOfficeResultType
    ''' accepts for it.
    ''' </summary>
    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class
End Namespace
