' Reads SortFields from an Excel sort object and returns it wrapped as ExcelSortFieldsType. Unlike
' the other resolvers here, this class derives from AbstractExcelCollectionResolver, so its shared
' behaviour comes from that base. One nested action is registered. CanHandle accepts it only after
' a sort-typed result, and Execute reads o.SortFields, wraps it and marks the step resolved. The
' class is exported through MEF as an IElementResolver.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SortFieldsResolver
    Inherits AbstractExcelCollectionResolver
    ''' <summary>
    ''' The base constructor takes no arguments; the action list is filled in InitializeMetadata.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_sort_sortfields(ResolverActionAttributes.None)
        Me._actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SortFields"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSortType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelSortFieldsType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sortfields"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sortfields"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_sort_sortfields
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sort", attributes, ExcelSortType.Id, ExcelSortFieldsType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The same sort type id is also the subject of SortMethodResolver's action; only the
            ' member read and the result type differ.
            If accessor.prev.result.TypeId = ExcelSortType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' Whatever SortFields returns on the sort object is wrapped unchanged; no setter path
            ' exists for it.
            Dim value = o.SortFields
            accessor.result = ExcelSortFieldsType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
