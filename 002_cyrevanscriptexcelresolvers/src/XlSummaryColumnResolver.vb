' Provides the XlSummaryColumn element, which on an ExcelType subject with no arguments resolves
' to a valueless Result typed ExcelXlSummaryColumnType. Exported through MEF as an
' IElementResolver, the class fills _actions with one action during InitializeMetadata. That
' action checks the argument count in CanHandle, and in Execute it writes the result onto the
' accessor and marks it resolved.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlSummaryColumnResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(0))

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject ExcelType and result ExcelXlSummaryColumnType mirror the metadata properties
            ' below.
            MyBase.New("noparam", attributes, [ExcelType].Id, [ExcelXlSummaryColumnType].Id)
        End Sub

    
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only the type id is set; xlSummaryOnLeftResolver and xlSummaryOnRightResolver list
            ' this id as their SubjectTypeIds.
            Dim r As New Result
            r.TypeId = [ExcelXlSummaryColumnType].Id
            accessor.result = r
            ' The result is stored before resolved is set, and the same object is returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlSummaryColumn"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return [ExcelXlSummaryColumnType].Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' Prefix of the member ids excel.xlsummarycolumn.xlsummaryonleft and
            ' excel.xlsummarycolumn.xlsummaryonright.
            Return "excel.xlsummarycolumn"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlsummarycolumn"
        End Get
    End Property

#End Region
End Class
