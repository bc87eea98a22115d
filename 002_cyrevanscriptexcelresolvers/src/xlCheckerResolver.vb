' Maps "xlChecker" to the fixed integer 9 for subjects of the Excel constants type. MEF finds the
' class through its export, and InitializeMetadata adds a parameterless action. That action's
' Execute builds an integer Result from 9, stores it on the accessor, flags the accessor resolved
' and returns the stored value.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The class is exported under the IElementResolver contract so a MEF composition container can
''' discover it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCheckerResolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlChecker"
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
    ''' Id is Shared and equals the TypeId string, so the identifier can be read without an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlchecker"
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
            ' The action is named "noparam" and is declared for the Excel constants subject and
            ' the integer result type.
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Has0Params is the only condition, so any call with arguments is declined.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Nine is stored as an Object constant and passed directly to IntegerType.Result.
            Const constantValue As Object = 9
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' The accessor gets its result before it is marked resolved, and the returned object
            ' is that result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
