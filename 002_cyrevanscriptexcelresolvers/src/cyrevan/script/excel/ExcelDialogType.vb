' Defines the result type keyed "excel.dialog", exported to MEF; ExcelDialogsType also names this
' Id as its default member type.
Imports cyrevan.script.excel.resolvers
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Namespace Global.cyrevan.script.excel
''' <summary>
''' MEF picks up this class through its IResultType export.
''' </summary>
<Export(GetType(IResultType))>
Public Class ExcelDialogType
        Inherits AbstractExcelResultType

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
        ''' ExcelDialogsType.DefaultMemberType reads this key too, so editing it changes that
        ''' collection's default member type as well.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.dialog"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel Dialog"
            End Get

        End Property

        ''' <summary>
        ''' Wraps x in a Result tagged "excel.dialog".
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r = New Result(o)
            r.TypeId = Id
            Return r
        End Function


        ''' <summary>
        ''' Defers wholly to the base check.
        ''' </summary>
        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
End Namespace
