' Gets or sets SortMethod on an Excel sort object, returning reads as ExcelXlSortMethodType.
' CanHandle chooses the single nested action when the previous step produced a sort object.
' Execute branches on accessor.isSettingValue. A write stores the incoming value and passes the
' sort object on as the result, so later steps still act on the sort. A read wraps the current
' SortMethod value. The class is exported through MEF as an IElementResolver.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SortMethodResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_sort_sortmethod(ResolverActionAttributes.None)
        Me._actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SortMethod"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSortType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlSortMethodType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sortmethod"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sortmethod"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_sort_sortmethod
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sort", attributes, ExcelSortType.Id, ExcelXlSortMethodType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelSortType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' AnyVal is converted with CStr and passed through ScriptUtils.UndoubleQuotes, so
                ' the property receives a String and any conversion to the enumeration happens at
                ' run time.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim o = accessor.prev.result.Obj
                o.SortMethod = value
                ' Returning the sort object keeps the chain on the subject after a write.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                ' The read path wraps the raw value as the sort-method enumeration type.
                Dim value = o.SortMethod
                accessor.result = ExcelXlSortMethodType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
