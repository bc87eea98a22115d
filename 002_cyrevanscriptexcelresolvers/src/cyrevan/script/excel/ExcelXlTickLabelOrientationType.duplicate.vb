' Describes Excel's xlTickLabelOrientation enumeration as a script type, exported to MEF as an
' IType and placed under the Excel type through its ids.
Option Strict Off
Option Explicit On

Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


Namespace Global.cyrevan.script.excel

    <Export(GetType(IType))>
    Public Class ExcelXlTickLabelOrientationType
        Inherits ExcelType

        ''' <summary>
        ''' MEF builds the export through this parameterless constructor; no state is set up.
        ''' </summary>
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

        ''' <summary>
        ''' Shared so callers can read the id without an instance; it is the parent id with a
        ''' lowercase suffix, while Name keeps Excel's casing.
        ''' </summary>
        Public Shared ReadOnly Property Id() As String
            Get
                Return ExcelType.Id & ".xlticklabelorientation"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlTickLabelOrientation"
            End Get
        End Property

        Public Overrides ReadOnly Property ParentTypeId() As String
            Get
                Return ExcelType.Id
            End Get
        End Property


    End Class

End Namespace
