' Exposes a single script constant, xl3ArrowsGray, as a MEF-exported resolver whose subject type
' is ExcelXlIconSetType. Its one noparam action accepts only parameterless access and resolves to
' the integer 2.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


''' <summary>
''' Member resolver under the excel.xliconset id prefix. Its ImageKeys and action follow the same
''' constant pattern as the other member resolvers.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xl3ArrowsGrayResolver
    Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        _actions.Add(New action_noparam(ResolverActionAttributes.HasNoParam))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xl3ArrowsGray"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlIconSetType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.xliconset.xl3arrowsgray"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' VB is case-insensitive, so Xl3ArrowsGrayResolver.Id is this class's own Shared Id.
            Return Xl3ArrowsGrayResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlIconSetType.Id, IntegerType.Id)
        End Sub

        ''' <summary>
        ''' Declines any access that carries parameters.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim rv As Result

            ' Fixed value 2. The value is stored on the accessor, resolved is set, and the value
            ' is returned.
            rv = IntegerType.Result(2)

            accessor.result = rv
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
