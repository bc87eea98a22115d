' Registers a script element named Row that works on an Excel range and yields an integer. Its
' single action accepts only a previous result whose type id is the range id. It reads the Row
' member of that object and stores it on the accessor, wrapped as an integer.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(IElementResolver))>
Public Class RowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Row(range)
        Dim _action_range_row As New action_range_row(0)
        MyBase._actions.Add(_action_range_row)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Row"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so callers can use the id without an instance; TypeId below returns the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.row"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "row"
        End Get
    End Property

    Public Class action_range_row
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver,
                                            ByVal scope As Scope,
                                            ByVal context As ElementContext,
                                            ByVal accessor As ElementAccessor) As Boolean

            ' Only the range type id passes; a worksheet or application result returns False, so
            ' Row applies only after an element that produced a range.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver,
                                          ByVal scope As Scope,
                                          ByVal context As ElementContext,
                                          ByVal accessor As ElementAccessor) As Object
            Dim subject = accessor.prev.result.Obj
            ' Row is read as a member with no arguments, then wrapped by IntegerType.Result before
            ' it is stored.
            Dim res As Object = subject.Row
            accessor.result = IntegerType.Result(res)
            ' The accessor keeps the result and is flagged resolved, and the same object is
            ' returned, so both views of the outcome match.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    
End Class
