' Resolves the script name "xlColor2" to the fixed integer 8 on the Excel constants type. MEF
' discovers the class through its export, and InitializeMetadata registers one action. That action
' handles parameterless access, and its Execute wraps 8 in an integer Result, stores it on the
' accessor and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported by the IElementResolver contract so a MEF container can load it without a direct
''' reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlColor2Resolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    ''' <summary>
    ''' Adds the one nested action, built with both attribute flags OR-ed together, to the inherited
    ''' _actions list.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlColor2"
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
    ''' Shared so the identifier is reachable without an instance; TypeId returns this same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlcolor2"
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
            ' Zero parameters is the sole condition, so xlColor2(1) is declined.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlCircle also resolves to 8, so the integer cannot be traced back to one name.
            Const constantValue As Object = 8
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' Resolved is raised after the result is stored, and Execute returns that same Result.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
