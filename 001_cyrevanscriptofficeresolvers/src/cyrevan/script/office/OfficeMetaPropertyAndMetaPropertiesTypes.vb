' Exports two reference result types to MEF under IResultType, one keyed "office.metaproperty" and
' one keyed "office.metaproperties". Each pairs a shared Id with a TypeId override that returns
' it. Each also has a shared Result factory that wraps an object and tags it with that Id.
' Matching is left to AbstractOfficeResultType.
Imports cyrevan.script.office.resolvers
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office

<System.ComponentModel.Composition.Export(GetType(IResultType))> _
Public Class OfficeMetaPropertyType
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
            ' Differs from "office.metaproperties" only in its ending; keep the two distinct,
            ' since this string alone tags results with their type.
            Return "office.metaproperty"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MetaProperty"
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
Public Class OfficeMetaPropertiesType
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
            Return "office.metaproperties"
        End Get
    End Property

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Office MetaProperties"
        End Get
    End Property

    Public Overloads Shared Function Result(ByVal o As Object) As Result
        ' Constructs with the object as the sole argument, then sets TypeId, so the result is
        ' tagged before any caller sees it.
        Dim r As New Result(o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(ByVal obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function

End Class

End Namespace
