' Resolves XlSubtototalLocationType, accessed with no arguments on an ExcelType subject, to a
' Result that holds no value and whose TypeId is ExcelXlSubtototalLocationTypeType.Id. The
' exported IElementResolver registers its single action in InitializeMetadata. That action's
' CanHandle admits only zero-parameter access, and its Execute returns the result and leaves it,
' flagged resolved, on the accessor.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))> _
Public Class XlSubtototalLocationTypeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are 0 here; the member resolvers xlAtTop and xlAtBottom pass
        ' ResolverActionAttributes.Constant instead.
        _actions.Add(New action_noparam(0))

    End Sub

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Same id pair as SubjectTypeIds and ResultTypeIds, so both places must be edited
            ' together.
            MyBase.New("noparam", attributes, [ExcelType].Id, [ExcelXlSubtototalLocationTypeType].Id)
        End Sub

    
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' With one or more arguments this returns False.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim r As New Result
            ' Only the type id is set; xlAtTopResolver and xlAtBottomResolver list this id as
            ' their subject.
            r.TypeId = [ExcelXlSubtototalLocationTypeType].Id
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class


#Region "Metadata"

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlSubtototalLocationType"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As [String]
        Get
            Return [ExcelXlSubtototalLocationTypeType].Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As [String]
        Get
            Return [ExcelType].Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            ' xlAtTopResolver and xlAtBottomResolver use this string as their id prefix.
            Return "excel.xlsubtototallocationtype"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property


    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlsubtototallocationtype"
        End Get
    End Property

#End Region
End Class
