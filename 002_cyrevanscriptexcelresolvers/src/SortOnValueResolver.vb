' Reads SortOnValue from an Excel sort field and returns it as a generic ObjectType result.
' CanHandle accepts the single nested action, registered by InitializeMetadata, only when the
' previous step produced a sort field. Execute reads the member, wraps it and marks the step
' resolved. There is no write path, because isSettingValue is not checked. The class is exported
' through MEF as an IElementResolver.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SortOnValueResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_sortfield_sortonvalue(ResolverActionAttributes.None)
        Me._actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SortOnValue"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSortFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result uses the common ObjectType rather than a specific Excel type id.
            Return cyrevan.script.common.ObjectType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sortonvalue"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sortonvalue"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_sortfield_sortonvalue
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, cyrevan.script.common.ObjectType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a sort-field predecessor is accepted, by exact type id.
            If accessor.prev.result.TypeId = ExcelSortFieldType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim o = accessor.prev.result.Obj
            ' The value is read from the sort field as returned, with no conversion.
            Dim value = o.SortOnValue
            ' ObjectType.Result wraps the value so later steps can resolve members on it.
            accessor.result = cyrevan.script.common.ObjectType.Result(value)
            accessor.resolved = True
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
