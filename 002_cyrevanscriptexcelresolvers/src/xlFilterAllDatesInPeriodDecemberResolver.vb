' Produces the constant 32 for xlFilterAllDatesInPeriodDecember when it is referenced without
' arguments on a dynamic filter criteria value. As with its siblings, the outer class holds only
' fixed metadata and the nested action does the arity check and writes the integer into the
' accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' The Export attribute makes it discoverable as an IElementResolver through MEF.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodDecemberResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' Registered ReadOnly; the member has no settable state.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodDecember"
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
    ''' Shared so it can be read without an instance; TypeId simply returns it.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperioddecember"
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
            ' Subject criteria type to result IntegerType, the same pair the outer properties
            ' report.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A call carrying any parameter is declined.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' The result is always IntegerType.Result(32); none of the inputs affect it.
            accessor.result = IntegerType.Result(32)
            ' Resolved is set on the accessor before its result is returned.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
