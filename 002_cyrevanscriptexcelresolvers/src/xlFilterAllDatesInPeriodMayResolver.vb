' Yields the integer 25 for xlFilterAllDatesInPeriodMay when referenced without arguments on a
' dynamic filter criteria value. The outer class holds fixed metadata, and the one nested action
' confirms there are no parameters, stores the constant on the accessor and returns it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exported via MEF so the container loads it as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodMayResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' A single ReadOnly action suffices for a constant member.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodMay"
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
    ''' Shared so no instance is needed; TypeId returns it as is.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodmay"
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
            ' The criteria type as subject and IntegerType as result, matching the outer
            ' properties.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the zero-parameter call is accepted.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Fixed at 25 whatever the subject, scope or context.
            accessor.result = IntegerType.Result(25)
            ' The accessor is marked resolved and its result returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
