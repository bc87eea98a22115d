' Maps the script name "xlColor1" to the integer 7 for subjects of the Excel constants type. The
' class is exported for MEF discovery, and InitializeMetadata adds its parameterless action. That
' action's Execute builds an integer Result from 7, stores it on the accessor, marks it resolved
' and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The IElementResolver export contract lets a MEF composition container discover this resolver by
''' interface.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColor1Resolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColor1"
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
    ''' Id is Shared and equals the TypeId string, so no instance is needed to read it.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlcolor1"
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
            ' The base constructor takes the action name "noparam", the flags, the Excel constants
            ' subject id and the integer result id.
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only an empty parameter list is accepted; any argument makes CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Seven is also returned by xlCascade and xlCenterAcrossSelection, so the integer does
            ' not identify one name.
            Const constantValue As Object = 7
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' The accessor holds its result before it is flagged resolved, and that result is
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
