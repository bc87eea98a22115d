' Exposes "xlClassic1" as a read-only constant equal to the integer 1 on the Excel constants type.
' The class is found by MEF through its export, and InitializeMetadata adds its parameterless
' action. Execute in that action wraps 1 in an integer Result, stores it on the accessor and
' returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The IElementResolver export contract is what lets a MEF container discover the class without a
''' direct reference.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlClassic1Resolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        ' The two flags are OR-ed into one value and the new action is appended to _actions.
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlClassic1"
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
            Return "excel.constants.xlclassic1"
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
            ' The base receives the action name, the flags, the Excel constants subject id and the
            ' integer result id, paired as in the resolver's properties.
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A zero-length parameter list is the only accepted form.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' The value 1 is also produced by xlBoth, so code must not map this integer back to
            ' one name.
            Const constantValue As Object = 1
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' Resolved is raised after the result is assigned, and the stored Result is what
            ' Execute returns.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
