' Resolves XlPageBreak on an Excel subject to a Result that carries only the ExcelXlPageBreakType
' id. The xlPageBreakAutomatic, xlPageBreakManual and xlPageBreakNone resolvers take that type as
' their subject and yield -4105, -4135 and -4142. The class is exported for composition and
' registers one action in InitializeMetadata.
Imports System
Imports System.ComponentModel.Composition

Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class XlPageBreakResolver
    Inherits AbstractExcelResolver

    Public Class action_noparam
        Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("noparam", attributes, ExcelType.Id, ExcelXlPageBreakType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.Has0Params() Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' No value is attached here, so a member resolver is needed to reach an actual
            ' integer.
            Dim res As New Result()
            res.TypeId = ExcelXlPageBreakType.Id
            accessor.result = res
            accessor.resolved = True
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim a0 As New action_noparam(ResolverActionAttributes.None)
        _actions.Add(a0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "XlPageBreak"
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlPageBreakType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.xlpagebreak"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            ' Returning the shared Id keeps the instance TypeId and the static id identical, and
            ' callers can read the id without creating a resolver.
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            ' Type-level resolvers use their own lowercased name as the image key, while the
            ' constant resolvers all use constant.
            Return "xlpagebreak"
        End Get
    End Property
End Class
