' Registers xlSummaryOnRight, a constant accessed without arguments on an ExcelXlSummaryColumnType
' subject that resolves to the integer -4152. The IElementResolver export makes it visible to MEF,
' and InitializeMetadata adds one action with ResolverActionAttributes.Constant. That action's
' CanHandle requires Has0Params, and its Execute builds the IntegerType result, stores it on the
' accessor with resolved True and returns it.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlSummaryOnRightResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same subject and result as xlSummaryOnLeft, differing only in name, id and number.
            MyBase.New("noparam", attributes, [ExcelXlSummaryColumnType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Example: xlSummaryOnRight yields a Result of -4152 typed IntegerType.
            Dim r As Result = IntegerType.Result(-4152)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlSummaryOnRight"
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
            ' The parent id excel.xlsummarycolumn followed by the lowercase name.
            Return "excel.xlsummarycolumn.xlsummaryonright"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' The instance TypeId mirrors the shared Id.
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' A generic constant key.
            Return "constant"
        End Get
    End Property

#End Region
End Class
