' Produces the integer 30 for the member xlFilterAllDatesInPeriodOctober of a dynamic filter
' criteria value when no arguments are given. Fixed metadata lives on the outer class; the nested
' action accepts only the zero-parameter form and places the constant on the accessor before
' returning it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exported as an IElementResolver so MEF composition loads it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodOctoberResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Only one action, marked ReadOnly for this constant member.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodOctober"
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
    ''' Shared id, which the TypeId override returns unchanged.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodoctober"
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
            ' Subject criteria type to result IntegerType, matching the outer properties.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Handles the call only when it has zero parameters.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Always 30; subject, scope and context are ignored.
            accessor.result = IntegerType.Result(30)
            ' The accessor stores the result and the resolved flag, and that result is returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
