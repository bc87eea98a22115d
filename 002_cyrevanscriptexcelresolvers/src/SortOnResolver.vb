' Gets or sets SortOn on an Excel sort field, returning reads as ExcelXlSortOnType.
' InitializeMetadata registers one nested action, which CanHandle accepts only when the previous
' step produced a sort field. Execute branches on accessor.isSettingValue. A write assigns the
' converted value and leaves the sort field as the step's result. A read wraps the current SortOn
' value. The class is exported through MEF as an IElementResolver.
Option Explicit Off

Imports System.ComponentModel.Composition


Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class SortOnResolver
    Inherits AbstractExcelResolver
    Public Sub New()
        MyBase.New()
    End Sub


    Protected Overrides Sub InitializeMetadata()
        Dim action0 = New action_sortfield_sorton(ResolverActionAttributes.None)
        Me._actions.Add(action0)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "SortOn"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelSortFieldType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ExcelXlSortOnType.Id
        End Get
    End Property

'Start Property Resolver
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.sorton"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "sorton"
        End Get
    End Property
'End Property Resolver

    'Start Sub Resolver
    Public Class action_sortfield_sorton
        Inherits ElementResolverAction

        'Start Constructor
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("sortfield", attributes, ExcelSortFieldType.Id, ExcelXlSortOnType.Id)
        End Sub
        'End Constructor

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The sort-field subject is shared with SortOnValueResolver; the two differ in the
            ' member they read and in the result type.
            If accessor.prev.result.TypeId = ExcelSortFieldType.Id Then
                Return True
            End If
            Return False
        End Function

'Start Execute
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' As with SortMethod, the incoming AnyVal becomes a String through CStr and
                ' ScriptUtils.UndoubleQuotes before it reaches the property, so conversion to the
                ' enumeration is left to run time.
                Dim value = ScriptUtils.UndoubleQuotes(CStr(accessor.value.AnyVal))
                Dim o = accessor.prev.result.Obj
                o.SortOn = value
                ' After a write, the sort field stays the result, so a following step can set
                ' another member on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim o = accessor.prev.result.Obj
                Dim value = o.SortOn
                ' The current value is wrapped as the sort-on enumeration type.
                accessor.result = ExcelXlSortOnType.Result(value)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    'End Sub Resolver
    End Class

End Class
