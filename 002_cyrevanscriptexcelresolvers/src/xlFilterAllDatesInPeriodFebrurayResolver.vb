' Resolves xlFilterAllDatesInPeriodFebruray, with no arguments on a dynamic filter criteria value,
' to the integer 22. The outer class returns fixed strings for its metadata, and the single nested
' action confirms there are no parameters and places the constant in the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' MEF Export lets the composition container load this resolver with the rest.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodFebrurayResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Only one action, flagged ReadOnly as the value never changes.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodFebruray"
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
    ''' Type-level id string, which TypeId hands back unchanged.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodfebruray"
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
            ' Subject and result ids here mirror SubjectTypeIds and ResultTypeIds and should
            ' change together.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the form with zero parameters.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Fixed value 22 whatever the subject, scope or context.
            accessor.result = IntegerType.Result(22)
            ' After the result is stored the accessor is flagged resolved and that result
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
