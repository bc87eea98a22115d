' Declares the "office.signaturetype" result kind, which MEF exports as an IResultType. Unlike the
' reference kinds in this namespace it reports IsEnumType, and its Result factory builds values
' through the two-argument Result constructor.
Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
    <Export(GetType(IResultType))>
    Public Class OfficeSignatureTypeType
        Inherits AbstractOfficeResultType

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.signaturetype"
            End Get
        End Property

#Region "override"

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office SignatureType"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsEnumType As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Passes Nothing as the first constructor argument and o as the second, where the sibling
        ''' types use the one-argument form. It then tags the result with Id, giving TypeId
        ''' "office.signaturetype".
        ''' </summary>
        Public Shared Shadows Function Result(o As Object) As Result
            Dim r As New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        ''' <summary>
        ''' Defers entirely to the base class check.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

#End Region
    End Class
End Namespace
