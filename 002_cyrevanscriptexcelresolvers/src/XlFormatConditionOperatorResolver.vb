' Resolves the XlFormatConditionOperator element on an Excel subject to a value typed as the
' format-condition-operator type, with no data of its own. One parameterless action is registered
' in InitializeMetadata. CanHandle gates it on a parameterless access, and Execute stores a typed
' Result on the accessor and marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' Exported through MEF as an IElementResolver, so the resolver is found by composition.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class XlFormatConditionOperatorResolver

    Inherits AbstractExcelResolver


    ''' <summary>
    ''' With only this action registered, any access that carries parameters finds nothing to run
    ''' here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "XlFormatConditionOperator"
        End Get
    End Property

    ''' <summary>
    ''' Eight constant resolvers name this id as their subject and return the distinct integers 1 to
    ''' 8: xlBetween 1, xlNotBetween 2, xlEqual 3, xlNotEqual 4, xlGreater 5, xlLess 6,
    ''' xlGreaterEqual 7, xlLessEqual 8.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlFormatConditionOperatorType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelType.Id

        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformatconditionoperator"
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared Id, so both lookups give the same string.
    ''' </summary>
    Public Overrides ReadOnly Property TypeId As String
        Get
            Return XlFormatConditionOperatorResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "xlformatconditionoperator"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlFormatConditionOperatorType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' An access with one or more parameters makes this return False.
            If accessor.Has0Params Then
                Return True

            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' A new Result is built on each call and carries the type id only.
            Dim result = New Result()
            result.TypeId = ExcelXlFormatConditionOperatorType.Id
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class ' action_noparam


End Class ' XlFormatConditionOperatorResolver
