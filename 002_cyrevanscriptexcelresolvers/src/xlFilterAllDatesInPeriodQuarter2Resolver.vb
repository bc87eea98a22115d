' Returns the integer 18 for xlFilterAllDatesInPeriodQuarter2 when it is referenced with no
' arguments on a dynamic filter criteria value. Like its siblings, the outer class holds only
' constant metadata, and the nested action checks arity, stores the number on the accessor and
' returns it.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The MEF Export registers it as an IElementResolver for the composition container.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodQuarter2Resolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' One ReadOnly action, since the member resolves to a constant.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodQuarter2"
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
    ''' Shared id; TypeId returns the same value so both lookups agree.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodquarter2"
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
            ' The criteria type as subject and IntegerType as result, in step with the outer
            ' properties.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Accepts only the zero-parameter call.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' For instance, xlFilterAllDatesInPeriodQuarter2 with no arguments becomes an
            ' IntegerType result of 18.
            accessor.result = IntegerType.Result(18)
            ' The accessor is flagged resolved before its result is handed back.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
