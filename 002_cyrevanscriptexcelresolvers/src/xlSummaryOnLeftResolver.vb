' Adds xlSummaryOnLeft, a no-argument constant of ExcelXlSummaryColumnType whose value is the
' integer -4131. MEF discovers it through its IElementResolver export, and InitializeMetadata
' places a single Constant-flagged action in _actions. CanHandle permits that action only when the
' access has no parameters, and Execute wraps the number via IntegerType.Result, records it on the
' accessor and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSummaryOnLeftResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject comes from XlSummaryColumnResolver; keep these ids equal to the metadata
            ' properties.
            MyBase.New("noparam", attributes, [ExcelXlSummaryColumnType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns False for any access with arguments.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' xlSummaryOnLeft gives -4131, while xlSummaryOnRight on the same subject gives -4152.
            Dim r As Result = IntegerType.Result(-4131)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSummaryOnLeft"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelXlSummaryColumnType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' Prefixed by the parent id excel.xlsummarycolumn.
            Return "excel.xlsummarycolumn.xlsummaryonleft"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A shared generic key.
            Return "constant"
        End Get
    End Property

#End Region
End Class
