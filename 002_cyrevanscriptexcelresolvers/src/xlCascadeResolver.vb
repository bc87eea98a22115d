' Exposes "xlCascade" as a read-only constant that resolves to the integer 7 on the Excel
' constants type. MEF discovers the class through its export, and InitializeMetadata registers one
' parameterless action. That action's Execute wraps the value in an integer Result and records it
' on the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The export contract is IElementResolver, which is how a MEF container enumerates this resolver
''' along with the others.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCascadeResolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        ' The combined flags describe the action to the base type; the action object is created
        ' here and kept in _actions.
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCascade"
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
            Return "excel.constants.xlcascade"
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
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action matches an access with zero parameters and rejects anything else, such as
            ' xlCascade(2).
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 7 is shared with xlCenterAcrossSelection and xlColor1, so the integer
            ' alone does not identify which name produced it.
            Const constantValue As Object = 7
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' Setting resolved after storing the result leaves the accessor holding a value
            ' whenever it reports itself resolved.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
