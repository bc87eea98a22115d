' Returns the integer 21 for the member xlFilterAllDatesInPeriodJanuary when called without
' arguments on a dynamic filter criteria value. Metadata on the outer class is constant, and the
' nested action handles only the zero-parameter call, writing the number into the accessor and
' returning it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' Exported as an IElementResolver so MEF composition finds it.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodJanuaryResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' A single ReadOnly action is all this constant member needs.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodJanuary"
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
    ''' Shared identifier, also returned by the TypeId override.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodjanuary"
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
            ' The criteria type is the subject and IntegerType the result, as in the outer
            ' properties.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Any parameter makes the action decline the call.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' Always 21; the subject, scope and context are not consulted.
            accessor.result = IntegerType.Result(21)
            ' The accessor keeps the result and the resolved flag, and the same result is
            ' returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
