' Supplies the integer 4 as a constant member of the format-condition-operator subject. One
' parameterless action flagged Constant is registered. When it matches, Execute stores an
' IntegerType result of 4 on the accessor and flags it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' The MEF Export attribute makes this resolver discoverable as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlNotEqualResolver

    Inherits AbstractExcelResolver


    ''' <summary>
    ''' A single Constant-flagged action is added, so parameterised access finds no handler here.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlNotEqual"
        End Get
    End Property

    ''' <summary>
    ''' Integer agrees with the result id passed to action_noparam's base constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' The subject is the type returned by XlFormatConditionOperatorResolver.
            Return ExcelXlFormatConditionOperatorType.Id

        End Get
    End Property

    Public Overloads Shared ReadOnly Property Id As String
        Get
            ' The id places xlnotequal under the subject id excel.xlformatconditionoperator.
            Return "excel.xlformatconditionoperator.xlnotequal"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlNotEqualResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "constant"
        End Get
    End Property

    Public Class action_noparam
        Inherits ElementResolverAction

        Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelXlFormatConditionOperatorType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only a zero-parameter access is handled.
            If accessor.Has0Params Then
                Return True

            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each call builds a fresh IntegerType result of 4, one above xlEqual's 3.
            Dim result = IntegerType.Result(4)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class ' action_noparam


End Class ' xlNotEqualResolver
