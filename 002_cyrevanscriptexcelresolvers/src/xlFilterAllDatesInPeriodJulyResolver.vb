' Maps the argument-free member xlFilterAllDatesInPeriodJuly of a dynamic filter criteria value to
' the integer 27. The outer class only returns fixed metadata strings, and one nested read-only
' action checks for zero parameters and stores the constant on the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' MEF picks this resolver up through its Export as IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodJulyResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' ReadOnly since the member resolves to a fixed number.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodJuly"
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
    ''' Shared id; TypeId returns the same value so instance and type lookups agree.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodjuly"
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
            ' These ids must match SubjectTypeIds and ResultTypeIds on the outer class.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Handles only a call with zero parameters.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' For instance, xlFilterAllDatesInPeriodJuly with no arguments becomes an IntegerType
            ' result of 27.
            accessor.result = IntegerType.Result(27)
            ' Marks the accessor resolved, then returns its stored result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
