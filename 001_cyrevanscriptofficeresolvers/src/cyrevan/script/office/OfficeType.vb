' Declares the base "office." result kind, which MEF exports as an IResultType. Unlike the other
' Office types shown, it overrides SuperTypeId and supplies no Result factory, IsReferenceType or
' IsEnumType override.
Option Explicit On
Option Strict On

Imports cyrevan.script.office.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

Namespace Global.cyrevan.script.office
    <Export(GetType(IResultType))>
    Public Class OfficeType
        Inherits AbstractOfficeResultType

        ''' <summary>
        ''' Every other Id in this namespace begins with this "office." prefix. Likewise every Name
        ''' begins with "Office ", including its trailing space.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "office."
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Office "
            End Get
        End Property
#Region "super"

        Public Overrides ReadOnly Property SuperTypeId As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property TypeId As String
            Get
                Return Id
            End Get
        End Property

#End Region


    End Class
End Namespace
