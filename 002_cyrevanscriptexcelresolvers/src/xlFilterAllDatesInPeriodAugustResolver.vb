' Yields the integer 28 for the argument-free member xlFilterAllDatesInPeriodAugust of a dynamic
' filter criteria value. The outer class supplies fixed name, type ids and image key, while the
' nested action accepts only the zero-parameter form and stores the constant on the accessor
' before returning it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exported via MEF so the composition container discovers this resolver automatically.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodAugustResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' One action only, marked ReadOnly since the value is constant.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodAugust"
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
    ''' Shared id; TypeId returns the same string so both lookups match.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodaugust"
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
            ' The ids given to the base action must agree with SubjectTypeIds and ResultTypeIds.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the zero-parameter call is handled.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Constant 28, independent of subject, scope and context.
            accessor.result = IntegerType.Result(28)
            ' The accessor is marked resolved and its result returned as the method's value.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
