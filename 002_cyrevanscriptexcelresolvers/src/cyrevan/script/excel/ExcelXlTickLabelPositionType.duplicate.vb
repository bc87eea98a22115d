' Describes Excel's xlTickLabelPosition enumeration as a script type that MEF discovers as an
' IType export.
Option Strict Off
Option Explicit On

Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


Namespace Global.cyrevan.script.excel

    <Export(GetType(IType))>
    Public Class ExcelXlTickLabelPositionType
        Inherits ExcelType

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Returns the shared Id, so the instance id and the static id cannot drift apart.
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
                ' If ExcelType.Id were "p", this would give "p.xlticklabelposition": the child id
                ' always starts with ParentTypeId followed by a dot.
                Return ExcelType.Id & ".xlticklabelposition"
            End Get
        End Property

        Public Overrides ReadOnly Property Name() As String
            Get
                Return "xlTickLabelPosition"
            End Get
        End Property

        ''' <summary>
        ''' Links the enumeration to the Excel type it belongs to.
        ''' </summary>
        Public Overrides ReadOnly Property ParentTypeId() As String
            Get
                Return ExcelType.Id
            End Get
        End Property


    End Class

End Namespace
