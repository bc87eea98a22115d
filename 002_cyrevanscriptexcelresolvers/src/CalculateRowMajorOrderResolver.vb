' Lets scripts get the CalculateRowMajorOrder member of a range. The resolver registers one action
' for range subjects, whose CanHandle accepts a step only when the previous result has the range
' type id. Execute reads the member from that range and wraps whatever comes back as a generic
' object result. There is no assignment branch, so every execution reads.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class CalculateRowMajorOrderResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action_range_calculateRowMajorOrder = New action_range_calculaterowmajororder(Nothing)
        _actions.Add(action_range_calculateRowMajorOrder)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CalculateRowMajorOrder"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.calculaterowmajororder"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "calculaterowmajororder"
        End Get
    End Property
    ''' <summary>
    ''' Registered with Nothing for its attributes and declared as mapping range subjects to object
    ''' results.
    ''' </summary>
    Public Class action_range_calculaterowmajororder
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, ObjectType.Id)
        End Sub



        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim [object] = accessor.prev.result.Obj
            ' The value is wrapped with ObjectType below without any check on its actual type, so
            ' later steps see only the object type id.
            Dim calculateRowMajorOrder = [object].CalculateRowMajorOrder

            accessor.result = ObjectType.Result(calculateRowMajorOrder)

            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
