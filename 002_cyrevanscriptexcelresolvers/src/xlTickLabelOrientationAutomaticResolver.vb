' Exposes the single tick-label orientation member xlTickLabelOrientationAutomatic as an
' MEF-exported IElementResolver whose subject is ExcelXlTickLabelOrientationType and whose result
' is an integer. Its one nested action_noparam accepts only zero-parameter accessors, and its
' Execute stores the fixed value -4105 on the accessor, sets resolved and returns it.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class xlTickLabelOrientationAutomaticResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action tagged Constants, as for the other member resolvers.
        Dim noParamAction As New action_noparam(ResolverActionAttributes.Constants)
        _actions.Add(noParamAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlTickLabelOrientationAutomatic"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlTickLabelOrientationType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' Id is the excel.xlticklabelorientation prefix plus the lowercased Name; TypeId
            ' returns the same string.
            Return "excel.xlticklabelorientation.xlticklabelorientationautomatic"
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

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam",
                attributes,
                ExcelXlTickLabelOrientationType.Id,
                IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' An accessor with any parameter is declined by this action.
            If accessor.Has0Params Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Unlike the other constants in these files, this one is negative: the literal -4105
            ' is passed directly to IntegerType.Result.
            Dim constResult As Result = IntegerType.Result(-4105)
            accessor.result = constResult
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
