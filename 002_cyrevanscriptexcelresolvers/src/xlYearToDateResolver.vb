' Resolves xlYearToDate to a constant integer. Unlike the other constants here, its subject is an
' XlPivotFilterType value rather than an XlPivotFormatType one. The class is exported to MEF as an
' IElementResolver. InitializeMetadata registers one action, which admits only Has0Params
' accessors and writes the integer 52.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition
<Export(GetType(IElementResolver))> Public Class xlYearToDateResolver : Inherits AbstractExcelResolver
    Public Class action_noparam : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject here is ExcelXlPivotFilterTypeType, matching SubjectTypeIds below, and
            ' the result type matches ResultTypeIds. Change these together.
            MyBase.New("noparam", attributes, ExcelXlPivotFilterTypeType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No parameter check is repeated here. The result is stored, the accessor is flagged
            ' resolved, and that same result is returned.
            accessor.result = IntegerType.Result( 52 )
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
    Protected Overrides Sub InitializeMetadata()
        Dim action0 As New action_noparam(ResolverActionAttributes.Normal)
        Me._actions.Add( action0 )
    End Sub
    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlYearToDate"
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlPivotFilterTypeType.Id
        End Get
    End Property
    ''' <summary>
    ''' The Id uses the "excel.xlpivotfiltertype." prefix followed by the lowercased Name, and
    ''' TypeId returns it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlpivotfiltertype.xlyeartodate"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property
End Class
