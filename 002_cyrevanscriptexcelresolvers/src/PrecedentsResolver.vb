' Returns a range's precedents as another range element, so script can keep navigating from it.
' Unlike the scalar resolvers, it derives from AbstractExcelCollectionResolver. It registers one
' parameterless action whose CanHandle accepts the accessor only when the preceding result is a
' range. Execute reads Precedents from the wrapped range and wraps whatever comes back with
' ExcelRangeType.Result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' Range.Precedents Resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class PrecedentsResolver
    Inherits AbstractExcelCollectionResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_range_precedents(0)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Precedents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.precedents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id so that lookups by type and lookups by instance see the same
            ' key.
            Return PrecedentsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "precedents"
        End Get
    End Property

    ''' <summary>
    ''' Range.Precedents Action.
    ''' </summary>
    Class action_range_precedents
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result types are both range ids, so the output of this member can be the
            ' subject of another range member, including Precedents again.
            MyBase.New("range", attributes, ExcelRangeType.Id, ExcelRangeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Execute action.
        ''' </summary>
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' This path only reads: isSettingValue is never checked, so Execute takes the same
            ' path even when the accessor carries a value.
            Dim obj = accessor.prev.result.Obj
            Dim value As Object = obj.Precedents
            accessor.result = ExcelRangeType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
