' Registers five reference result types for font, glow and gradient objects. Each class is
' exported to MEF under IResultType and exposes a shared Id that its TypeId override echoes. Each
' also offers a shared Result factory that wraps an arbitrary object and labels it with that Id.
' Every class answers True for IsReferenceType and passes IsTypeFor straight to
' AbstractOfficeResultType, so the base class alone decides which objects they claim.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
''' <summary>
''' The Export attribute is what makes this type discoverable; without it, a container importing
''' IResultType would not include this type.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeFont2Type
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

    ''' <summary>
    ''' Shared, so callers can tag a Result without holding an instance; TypeId above returns this
    ''' same value, which keeps the static and instance views in step.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.font2"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office Font2"
        End Get
    End Property

    ''' <summary>
    ''' Builds a new Result around o through the one-argument constructor and stamps it with Id. No
    ''' check is made here, so Nothing or an unrelated object is wrapped the same way.
    ''' </summary>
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
Public Class OfficeGlowFormatType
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
            Return "office.glowformat"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office GlowFormat"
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
Public Class OfficeGradientStopsType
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
            ' Differs from the single-stop Id "office.gradientstop" only by the trailing s; keep
            ' the two distinct, since results are told apart by this string.
            Return "office.gradientstops"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office GradientStops"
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
Public Class OfficeGradientStopType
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
            Return "office.gradientstop"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office GradientStop"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    ''' <summary>
    ''' Only delegates to the base check, so this type matches exactly what AbstractOfficeResultType
    ''' decides for it.
    ''' </summary>
    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class
End Namespace
