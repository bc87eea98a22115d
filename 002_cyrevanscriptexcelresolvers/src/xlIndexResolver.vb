' Exposes xlIndex as a constant script element hanging off the pivot-field-calculation type and
' resolving to an integer. InitializeMetadata registers the single nested action. CanHandle
' accepts an accessor that reports Has0Params, and Execute writes the integer result to the
' accessor and marks it resolved.
Imports cyrevan.script.experts
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class xlIndexResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Constant, together with the "constant" image key, marks a fixed-value element rather
        ' than a type.
        Dim action As action_noparam = New action_noparam(ResolverActionAttributes.Constant)
        Me._actions.Add(action)
    End Sub
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "xlIndex"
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
            ' The id is the field-calculation prefix plus the lowercased name, like the other
            ' calculation constants.
            Return "excel.xlpivotfieldcalculation.xlindex"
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
            ' The subject and result ids must match SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlPivotFieldCalculationType.Id, IntegerType.Id)
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a parameterless accessor, as reported by Has0Params, is accepted.
            If accessor.Has0Params Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' Execute calls IntegerType.Result(9), stores the result on accessor.result, sets
            ' resolved and returns it. The value 9 is the largest among the field-calculation
            ' constants shown.
            Dim result As Result = IntegerType.Result(9)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
