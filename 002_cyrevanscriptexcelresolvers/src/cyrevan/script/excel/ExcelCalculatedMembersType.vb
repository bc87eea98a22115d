' Defines the "excel.calculatedmembers" collection result type and exports it as an IResultType.
' Its default member "excel.item" is typed by ExcelCalculatedMemberType.Id, which links the
' collection to its element type. Result wraps an object with the collection's own id.
Imports cyrevan.script.excel.resolvers
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

Namespace Global.cyrevan.script.excel
<Export(GetType(IResultType))> _
Public Class ExcelCalculatedMembersType
    Inherits AbstractExcelResultType


    Public Overrides ReadOnly Property TypeId As String
        Get
            Return "excel.calculatedmembers"
        End Get
    End Property

    Public Overrides ReadOnly Property IsReferenceType As Boolean
        Get
            Return True
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculatedmembers"
        End Get
    End Property

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Excel CalculatedMembers"
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultMember As String
        Get
            Return "excel.item"
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultMemberType As String
        Get
            ' Refers to the element class's Id, so renaming that type's id updates this link as
            ' well.
            Return ExcelCalculatedMemberType.Id
        End Get
    End Property

    ''' <summary>
    ''' ExcelCalculatedMembersType.Result(x) yields a Result whose TypeId is
    ''' "excel.calculatedmembers", and the wrapped object is not checked.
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
