' Maps the member xlFilterAllDatesInPeriodApril, taken with no arguments on a dynamic filter
' criteria value, to the integer 24. It follows the shape of the other constant resolvers: fixed
' metadata strings on the outer class and one read-only action that checks arity and fills the
' accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' MEF exports it as an IElementResolver, so no manual registration is needed.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodAprilResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' ReadOnly because the action only produces a fixed value.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodApril"
        End Get
    End Property


    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlDynamicFilterCriteriaType.Id
        End Get
    End Property

    ''' <summary>
    ''' Type-level id, returned again by the TypeId override below.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodapril"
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
            ' Subject is the criteria type and result is IntegerType, matching the properties
            ' above.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument makes CanHandle return False.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' For example, a bare reference to xlFilterAllDatesInPeriodApril yields an IntegerType
            ' result holding 24.
            accessor.result = IntegerType.Result(24)
            ' Flagging resolved records the outcome on the accessor as well as returning it.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
