' Exposes "xlChartTitles" as a constant that resolves to the integer 18 on the Excel constants
' type. The class is exported for MEF discovery, and InitializeMetadata registers its nested
' action. The action accepts parameterless access, and its Execute places an integer Result
' holding 18 on the accessor before marking it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exporting as IElementResolver lets a MEF container load this resolver by contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlChartTitlesResolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        ' The OR-ed flags travel into the action's constructor, and the action is then appended to
        ' _actions.
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlChartTitles"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelConstantsType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlcharttitles"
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
#End Region
#Region "Actions"
    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            ' The base constructor pairs the Excel constants subject id with the integer result
            ' id, matching SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An access such as xlChartTitles(3) carries a parameter, so this test rejects it.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The literal 18 is boxed in an Object constant and passed to IntegerType.Result
            ' unchanged.
            Const constantValue As Object = 18
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' Resolved is set after the result is in place, and Execute returns that same stored
            ' Result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
