' Declares the "office.webpagefont" result kind, which MEF exports as an IResultType with
' IsReferenceType set. TypeId and the values built by Result both come from the single Id string.
Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
    <Export(GetType(IResultType))>
    Public Class OfficeWebPageFontType
        Inherits AbstractOfficeResultType

        Public Shared ReadOnly Property Id As String
            Get
                Return "office.webpagefont"
            End Get
        End Property

#Region "override"

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office WebPageFont"
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

        Public Overrides ReadOnly Property IsReferenceType As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Hides the base Result member. It wraps o and sets TypeId from Id, so Result(x).TypeId
        ''' reads "office.webpagefont".
        ''' </summary>
        Public Shared Shadows Function Result(o As Object) As Result
            Dim r As New Result(o)
            r.TypeId = Id
            Return r
        End Function

        ''' <summary>
        ''' The base class alone determines the match.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function

#End Region
    End Class
End Namespace
