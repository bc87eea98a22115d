' Exports three reference result types to MEF under IResultType, keyed "office.imsohyperlinks",
' "office.idocumentinspector" and "office.icustomtaskpaneconsumer". Each class's TypeId returns
' its shared Id. Its shared Result factory wraps an object with the one-argument Result
' constructor and stamps that Id on it before returning. IsReferenceType is True throughout, while
' IsTypeFor defers to the base, so these classes add no matching logic of their own.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeIMsoHyperlinksType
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
            Return "office.imsohyperlinks"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            ' Written as one literal, while the other two classes here build Name with &; both
            ' forms give "Office", a space and the stem.
            Return "Office IMsoHyperlinks"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' Trace: Result(x) builds New Result(x), sets TypeId to "office.imsohyperlinks" and
        ' returns it.
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeIDocumentInspectorType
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
            Return "office.idocumentinspector"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " IDocumentInspector"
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
Public Class OfficeICustomTaskPaneConsumerType
    Inherits AbstractOfficeResultType

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType() As Boolean
        Get
            ' True here, as for every class in this file; the enum types elsewhere in this
            ' document override IsEnumType instead.
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.icustomtaskpaneconsumer"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office" & " ICustomTaskPaneConsumer"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        ' Plain delegation; the base class fully decides which objects this type claims.
        Return MyBase.IsTypeFor(obj)
    End Function

End Class
End Namespace
