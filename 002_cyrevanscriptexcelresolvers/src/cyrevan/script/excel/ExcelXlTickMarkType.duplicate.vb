' Describes Excel's xlTickMark enumeration as a script type; MEF composition supplies it wherever
' IType exports are imported.
Option Strict Off
Option Explicit On

Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


Namespace Global.cyrevan.script.excel

    ''' <summary>
    ''' Without this attribute, MEF composition does not find the class as an IType.
    ''' </summary>
    <Export(GetType(IType))>
    Public Class ExcelXlTickMarkType
        Inherits ExcelType

        Public Sub New()

        End Sub

        Public Overrides ReadOnly Property TypeId() As String
            Get
                Return Id
            End Get
        End Property

        ''' <summary>
        ''' enumeration
        ''' </summary>
        Public Overrides ReadOnly Property Category() As String
            Get
                Return cyrevan.script.common.ElementType.ENUMERATION
            End Get
        End Property

        Public Shared ReadOnly Property Id() As String
            Get
                Return ExcelType.Id & ".xltickmark"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                ' The display name keeps Excel's mixed case, whereas the id suffix is all
                ' lowercase, so the two strings differ in casing.
                Return "xlTickMark"
            End Get
        End Property

        Public Overrides ReadOnly Property ParentTypeId() As String
            Get
                Return ExcelType.Id
            End Get
        End Property


    End Class

End Namespace
