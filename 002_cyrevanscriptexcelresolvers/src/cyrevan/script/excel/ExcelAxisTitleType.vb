' Defines the "excel.axistitle" result type and exports it under the IResultType contract for MEF
' discovery. It reports itself as a reference type. Its shared Result helper wraps any object in a
' Result tagged with this id.
Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Namespace Global.cyrevan.script.excel
<Export(GetType(IResultType))> _
Public Class ExcelAxisTitleType
    Inherits AbstractExcelResultType


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return "excel.axistitle"
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Must match TypeId, since Result stamps values with Id.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.axistitle"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel AxisTitle"
        End Get
    End Property

    ''' <summary>
    ''' ExcelAxisTitleType.Result(x) gives a Result with TypeId "excel.axistitle".
    ''' </summary>
    Public Shared Shadows Function Result(o As Object) As Result
        Dim r As Result = New Result(o)
        r.TypeId = Id
        Return r
    End Function

    Public Overrides Function IsTypeFor(obj As Object) As Boolean
        Return MyBase.IsTypeFor(obj)
    End Function
End Class
End Namespace
