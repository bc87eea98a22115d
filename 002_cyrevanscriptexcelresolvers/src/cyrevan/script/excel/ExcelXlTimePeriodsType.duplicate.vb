' Describes Excel's xlTimePeriods enumeration as a script type, exported to MEF as an IType and
' nested under the Excel type.
Option Strict Off
Option Explicit On

Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


Namespace Global.cyrevan.script.excel

    <Export(GetType(IType))>
    Public Class ExcelXlTimePeriodsType
        Inherits ExcelType

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Overrides the base member by delegating to the shared Id, which needs no instance.
        ''' </summary>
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
                ' Joins the parent id and ".xltimeperiods", so this id changes whenever
                ' ExcelType.Id does.
                Return ExcelType.Id & ".xltimeperiods"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlTimePeriods"
            End Get
        End Property

        Public Overrides ReadOnly Property ParentTypeId() As String
            Get
                ' The same value that prefixes Id, which keeps the parent and child ids
                ' consistent.
                Return ExcelType.Id
            End Get
        End Property


    End Class

End Namespace
