Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Namespace Global.cyrevan.script.excel
    ''' <summary>
    ''' Exposed to MEF under the IResultType contract, so a container importing that contract
    ''' includes this class.
    ''' </summary>
    <Export(GetType(IResultType))>
    Public Class ExcelXlAxisTypeType
        Inherits AbstractExcelResultType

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
        ''' "excel.xlaxistype" is the single source for this key; TypeId and Result both read it, so
        ''' they never disagree.
        ''' </summary>
        Public Shared ReadOnly Property Id As String
            Get
                Return "excel.xlaxistype"
            End Get
        End Property

        Public Overrides ReadOnly Property Name As String
            Get
                Return "Excel XlAxisType"
            End Get
        End Property

        ''' <summary>
        ''' o is passed straight to the Result constructor and only TypeId is assigned afterwards,
        ''' so nothing here converts or validates it.
        ''' </summary>
        Public Shared Function Result(o As Object) As Result
            Dim r = New Result(Nothing, o)
            r.TypeId = Id
            Return r
        End Function

        Public Overrides Function IsTypeFor(obj As Object) As Boolean
            Return MyBase.IsTypeFor(obj)
        End Function
    End Class
End Namespace
