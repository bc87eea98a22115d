' Maps xlFilterAllDatesInPeriodNovember, called with no arguments on a dynamic filter criteria
' value, to the integer 31. The outer class returns constant strings for its metadata, and the
' nested read-only action checks arity and writes the number into the accessor.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

''' <summary>
''' MEF Export makes this resolver discoverable with its siblings.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlFilterAllDatesInPeriodNovemberResolver
    Inherits AbstractExcelResolver


    Protected Overrides Sub InitializeMetadata()
        ' ReadOnly, since the member only yields a constant.
        _actions.Add(New action_noparam(ResolverActionAttributes.ReadOnly))


    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlFilterAllDatesInPeriodNovember"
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
    ''' Type-level id; TypeId returns the same string.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xldynamicfiltercriteria.xlfilteralldatesinperiodnovember"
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
            ' These ids mirror SubjectTypeIds and ResultTypeIds and must change with them.
            MyBase.New("noparam", attributes, ExcelXlDynamicFilterCriteriaType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' A call with any parameter is declined.
            If accessor.Has0Params Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

            ' For example, a bare xlFilterAllDatesInPeriodNovember reference gives an IntegerType
            ' result of 31.
            accessor.result = IntegerType.Result(31)
            ' Flags the accessor resolved and returns the stored result.
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class
End Class
