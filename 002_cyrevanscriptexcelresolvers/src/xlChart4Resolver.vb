' Maps the script name "xlChart4" to the integer constant 2 on the Excel constants type. The MEF
' export makes the class discoverable, and InitializeMetadata adds the nested action. When an
' access has no parameters, the action's Execute wraps 2 in an integer Result and records it on
' the accessor.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The IElementResolver export contract is how a MEF container finds this class without the caller
''' referencing it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlChart4Resolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        ' The two flags are OR-ed into one attributes value before the action joins the inherited
        ' _actions list.
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlChart4"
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

    ''' <summary>
    ''' This Shared identifier is the string TypeId returns, reachable without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlchart4"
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
            ' Only parameterless access is accepted, so xlChart4(1) is rejected by this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlClassic2 also resolves to 2, so the integer cannot be mapped back to one name.
            Const constantValue As Object = 2
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            accessor.resolved = True
            ' The object returned is the same Result just stored on the accessor.
            Return accessor.result
        End Function
    End Class
#End Region
End Class
