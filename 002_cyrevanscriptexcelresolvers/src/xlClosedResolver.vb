' Exposes "xlClosed" as a constant that evaluates to the integer 3 on the Excel constants type.
' The MEF export makes the class discoverable, and InitializeMetadata registers its action. That
' action accepts a bare reference with no parameters, and its Execute stores an integer Result on
' the accessor and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' MEF exports the class under IElementResolver, which is how a composition container finds it.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlClosedResolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        ' The OR-ed flags are passed into the action's constructor before the action is added to
        ' _actions.
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClosed"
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
    ''' The Shared Id and the instance TypeId return the same string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlclosed"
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
            ' An access like xlClosed(1) carries a parameter, so this test rejects it.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' xlClassic3 also resolves to 3, so the integer cannot be mapped back to a single
            ' name.
            Const constantValue As Object = 3
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' Resolved is set after the result is assigned, so a resolved accessor already carries
            ' its value.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
