' Exposes "xlChartSeries" as a read-only constant equal to the integer 17 on the Excel constants
' type. MEF picks up the class through its export, and InitializeMetadata registers its
' parameterless action. That action's Execute builds an integer Result from 17, stores it on the
' accessor, flags it resolved and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exported for MEF under the IElementResolver contract, so a composition container can discover
''' the resolver by interface.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlChartSeriesResolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlChartSeries"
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
    ''' The Shared Id and the instance TypeId return the same string, so either can be used to refer
    ''' to this resolver.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlchartseries"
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
            ' The base receives the action name "noparam", the flags, the Excel constants subject
            ' id and the integer result id.
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument list other than an empty one causes CanHandle to return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The literal 17 is held as an Object constant and passed unchanged to
            ' IntegerType.Result.
            Const constantValue As Object = 17
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' Resolved is raised after the result is assigned, so a resolved accessor already
            ' carries its value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
