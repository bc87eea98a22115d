' Maps the script name "xlClassic2" to the integer constant 2 for the Excel constants type. A MEF
' container discovers the class through its export, and InitializeMetadata registers one action.
' That action handles parameterless access, and its Execute builds an integer Result, records it
' on the accessor and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exporting under IElementResolver makes the resolver visible to MEF composition by contract.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlClassic2Resolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClassic2"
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
    ''' This Shared identifier is the string TypeId returns, available without an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlclassic2"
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
            ' The action is named "noparam" and declared for the Excel constants subject and the
            ' integer result type.
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument list other than an empty one makes this return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlChart4 also resolves to 2, so the integer alone cannot tell the two names apart.
            Const constantValue As Object = 2
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' The returned object is the Result just placed on the accessor.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
