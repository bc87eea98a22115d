' Resolves XlPageBreakExtent on an Excel subject to a Result typed ExcelXlPageBreakExtentType,
' with only its type id filled in. That type is the subject of xlPageBreakFullResolver and
' xlPageBreakPartialResolver, which turn it into the integers 1 and 2. The exported resolver holds
' one parameterless action registered in InitializeMetadata, and its Execute writes the result
' straight onto the accessor.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlPageBreakExtentResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPageBreakExtentType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim res As New Result()
            res.TypeId = ExcelXlPageBreakExtentType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        ' The action is registered with ResolverActionAttributes.None, whereas the constant
        ' resolvers beneath this type register theirs as Immutable.
        Dim a0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPageBreakExtent"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPageBreakExtentType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            ' This Id is the prefix of the member ids, for example
            ' excel.xlpagebreakextent.xlpagebreakfull. These are separate literals, so they stay
            ' consistent only if they are edited together.
            Return "excel.xlpagebreakextent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "xlpagebreakextent"
        End Get
    End Property
End Class
