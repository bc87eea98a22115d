' Resolves the name XlContainsOperator on an Excel-typed subject into a marker result typed as
' ExcelXlContainsOperatorType. Resolvers such as xlContainsResolver, xlDoesNotContainResolver and
' xlBeginsWithResolver take that type as their subject. The marker is thus the step between the
' Excel value and those integer constants. InitializeMetadata adds the one action, and the outer
' class only reports metadata.
Imports cyrevan.com.cyrevan.core
Imports cyrevan.script.common

<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.iElementResolver))>
Public Class XlContainsOperatorResolver
    Inherits AbstractExcelResolver

    Public Sub New()

    End Sub

    Protected Overrides Sub InitializeMetadata()
        ' Base attribute, matching XlConsolidationFunctionResolver and differing from the Constant
        ' members.
        Dim action_noparam = New action_noparam(ResolverActionAttributes.Base)
        Me._actions.Add(action_noparam)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlContainsOperator"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlContainsOperatorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.xlcontainsoperator"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlcontainsoperator"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' Subject is the Excel type and result is the contains-operator type, the same pair
            ' the outer properties report.
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlContainsOperatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As iElementResolver, ByVal scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As iElementResolver, ByVal scope As Scope, context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Only TypeId is filled in, so the Result carries its type id and no payload set here.
            Dim value = New Result()
            value.TypeId = ExcelXlContainsOperatorType.Id
            accessor.result = value
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
