' Resolves xlFilterAllDatesInPeriodQuarter1, taken without arguments on a dynamic filter criteria
' value, to the integer 17. The outer class supplies fixed metadata, and a single nested read-only
' action checks that there are no parameters and writes the constant into the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' MEF finds this resolver through its Export as IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodQuarter1Resolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' ReadOnly because the value is fixed and nothing can be assigned.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodQuarter1"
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
    ''' Shared identifier, also what TypeId returns.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodquarter1"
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
            ' Ids passed to the base must agree with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any argument makes the action decline.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Constant 17 regardless of subject, scope or context.
            accessor.result = IntegerType.Result(17)
            ' Marks the accessor resolved after setting its result, then returns that result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
