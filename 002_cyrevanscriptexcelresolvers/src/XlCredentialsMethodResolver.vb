' Resolves the name XlCredentialsMethod on the Excel subject type into a value typed as the
' credentials-method type. The argument-free action returns a Result that holds only that type id.
' The id is the subject type of the three credentials-method constants, so this resolver is the
' group they attach to.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

#Region "xlCredentialsMethod"
<Export(GetType(IElementResolver))>
Public Class XlCredentialsMethodResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Uses None, unlike the Constant flag on its member constants.
        Dim act As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(act)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlCredentialsMethod"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCredentialsMethodType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xlcredentialsmethod"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcredentialsmethod"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' These ids mirror SubjectTypeIds and ResultTypeIds and have to be edited together
            ' with them.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlCredentialsMethodType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            Return accessor.Has0Params
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Only TypeId is set, so the result is a type marker with no value.
            Dim res As New Result
            res.TypeId = ExcelXlCredentialsMethodType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
#End Region
