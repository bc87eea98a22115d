' Makes xlMinusValues available as a script constant equal to the integer 3, attached to the Excel
' constants type. Initialisation registers one Static action, taken only when the accessor has no
' parameters. Executing it writes the integer into accessor.result, sets accessor.resolved and
' returns what the accessor now holds. The nested action carries the same subject and result type
' ids the resolver reports.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class xlMinusValuesResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' The Static attribute is supplied here rather than inside the action, so the same action
    ''' class could be registered with other attributes.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.Static)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlMinusValues"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String 'resolves to type
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String 'applies to type
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    ''' <summary>
    ''' Keep this string unique across resolvers; it differs from Name in case and in its
    ''' excel.constants prefix.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlminusvalues"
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

    'MEMBERS - METHODS
    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelConstantsType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Boolean
            ' Returning False for any argument list keeps calls such as xlMinusValues(2) from
            ' resolving to this constant.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute( _
                                ByVal resolver As IElementResolver, _
                                ByVal scope As Scope, _
                                ByVal context As ElementContext, _
                                ByVal accessor As ElementAccessor) As Object
            ' Yields 3, the same integer as xlMixedScript and xlNoDocuments.
            Dim r As Result = IntegerType.Result(3)
            accessor.result = r
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
