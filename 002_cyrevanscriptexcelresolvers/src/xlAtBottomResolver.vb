' Defines the constant xlAtBottom, a zero-argument member of the ExcelXlSubtototalLocationTypeType
' subject that evaluates to the integer 2. MEF finds the class by its IElementResolver export, and
' InitializeMetadata registers one action flagged ResolverActionAttributes.Constant. That action's
' CanHandle accepts only accesses without parameters, and its Execute wraps the number with
' IntegerType.Result and leaves it on the accessor.
Imports cyrevan.script.common


<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class xlAtBottomResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.Constant))

    End Sub


    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The subject is the location type produced by XlSubtototalLocationTypeResolver; the
            ' result is IntegerType, matching ResultTypeIds.
            MyBase.New("noparam", attributes, [ExcelXlSubtototalLocationTypeType].Id, IntegerType.Id)
        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' Example: xlAtBottom with no arguments gives IntegerType.Result(2), while xlAtTop
            ' gives 1 for the same subject.
            Dim r As Result = IntegerType.Result(2)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlAtBottom"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelXlSubtototalLocationTypeType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' The parent id excel.xlsubtototallocationtype plus this constant's lowercase name.
            Return "excel.xlsubtototallocationtype.xlatbottom"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Uses the shared image key "constant" rather than a name-specific key as the type
            ' resolvers do.
            Return "constant"
        End Get
    End Property

#End Region
End Class
