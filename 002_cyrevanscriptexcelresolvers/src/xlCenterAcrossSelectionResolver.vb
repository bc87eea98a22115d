' Gives scripts the constant "xlCenterAcrossSelection", which evaluates to the integer 7 under the
' Excel constants type. The MEF export makes the class discoverable, and InitializeMetadata adds
' its nested action. That action handles a bare, parameterless reference: Execute wraps the number
' in an integer Result, stores it on the accessor and returns it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Exporting as IElementResolver lets a MEF composition container find the class by contract rather
''' than by name.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class xlCenterAcrossSelectionResolver
    Inherits AbstractExcelResolver

#Region "Resolver Metadata"
    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_noparam(ResolverActionAttributes.ResultValue Or ResolverActionAttributes.ReturnsNewMember)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlCenterAcrossSelection"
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
    ''' The Shared Id is the same string TypeId returns, available without creating an instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.constants.xlcenteracrossselection"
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
            ' The action is declared with the name "noparam", the Excel constants subject type and
            ' the integer result type, matching the resolver's own type properties.
            MyBase.New("noparam",
                attributes,
                ExcelConstantsType.Id,
                cyrevan.script.common.IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A parameter list of any length other than zero makes CanHandle return False.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Seven is also the value of xlCascade and xlColor1, so resolved integers are not
            ' unique per name.
            Const constantValue As Object = 7
            Dim r As Result = cyrevan.script.common.IntegerType.Result(constantValue)
            accessor.result = r
            ' The flag is raised after the result is stored, and Execute returns the stored Result
            ' itself.
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
#End Region
End Class
