' Exposes xlPercentOfRow as a constant script element on the pivot-field-calculation type that
' resolves to an integer. The single nested action is added in InitializeMetadata. Its CanHandle
' accepts parameterless accessors, and its Execute stores the integer result on the accessor and
' marks it resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlPercentOfRowResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant here agrees with the "constant" image key; the parent type resolvers pass None.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlPercentOfRow"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelXlPivotFieldCalculationType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id() As String
        Get
            ' The id is the field-calculation prefix followed by the lowercased element name.
            Return "excel.xlpivotfieldcalculation.xlpercentofrow"
        End Get
    End Property
    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits cyrevan.script.common.ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' These ids mirror SubjectTypeIds and ResultTypeIds and must be kept in step with
            ' them.
            MyBase.New("noparam", attributes, ExcelXlPivotFieldCalculationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on Has0Params.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Worked case: IntegerType.Result(6) gives the result for 6, which is stored in
            ' accessor.result, flagged resolved and returned. Among the field-calculation
            ' constants shown, 6 belongs only to this resolver.
            Dim result As Result = IntegerType.Result(6)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
