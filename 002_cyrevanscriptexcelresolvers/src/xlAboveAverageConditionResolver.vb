' Supplies the integer 12 as a constant member reached from the format-condition-type subject.
' InitializeMetadata registers one parameterless action flagged Constant. When a parameterless
' access reaches it, Execute builds an IntegerType result of 12, stores it on the accessor and
' marks it resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

''' <summary>
''' The MEF Export attribute lets composition discover this resolver as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class xlAboveAverageConditionResolver

    Inherits AbstractExcelResolver


    ''' <summary>
    ''' The Constant flag is passed here, whereas the type resolvers above pass None.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_noparam(ResolverActionAttributes.Constant)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "xlAboveAverageCondition"
        End Get
    End Property

    ''' <summary>
    ''' Integer matches the result id given to action_noparam's base constructor, so the resolver
    ''' and its action declare the same result type.
    ''' </summary>
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelXlFormatConditionTypeType.Id

        End Get
    End Property

    ''' <summary>
    ''' The dotted id places the constant beneath its subject's id, excel.xlformatconditiontype.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Id As String
        Get
            Return "excel.xlformatconditiontype.xlaboveaveragecondition"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return xlAboveAverageConditionResolver.Id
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
            MyBase.New("noparam", attributes, ExcelXlFormatConditionTypeType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

            ' Only a zero-parameter access is accepted.
            If accessor.Has0Params Then
                Return True

            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Each call produces a fresh IntegerType result of 12, which is then read back from
            ' the accessor.
            Dim result = IntegerType.Result(12)
            accessor.result = result
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class ' action_noparam


End Class ' xlAboveAverageConditionResolver
