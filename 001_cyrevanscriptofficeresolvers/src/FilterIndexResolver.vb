' Exposes a file dialog's FilterIndex to scripts for both reading and assigning. The class is
' exported through MEF as an IElementResolver and registers a single action. That action is picked
' when the previous step of an accessor chain produced a file dialog result. A read wraps the
' value as an integer result, while a write hands back the dialog itself so the chain can keep
' working on it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports UIABuiltinTypes = cyrevan.script.common

<Export(GetType(IElementResolver))> Public Class FilterIndexResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        Me._actions.Add(New action_filedialog_filterindex(ResolverActionAttributes.None))
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "FilterIndex"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return OfficeFileDialogType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return UIABuiltinTypes.IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "office.filterindex"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return [Id]
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "filterindex"
        End Get
    End Property

    Class action_filedialog_filterindex
        Inherits ElementResolverAction
        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("filedialog", attributes, OfficeFileDialogType.Id, UIABuiltinTypes.IntegerType.Id)
        End Sub
        ''' <summary>
        ''' Chosen only when the preceding accessor step produced a file dialog, matched by
        ''' comparing type id strings.
        ''' </summary>
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = OfficeFileDialogType.Id Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            ' A script assignment arrives with isSettingValue set. The integer value is turned
            ' into text with CStr and passed through UndoubleQuotes before the late-bound property
            ' set, which relies on Option Strict being off.
            If accessor.isSettingValue Then
                Dim fi As String = cyrevan.script.common.ScriptUtils.UndoubleQuotes(CStr(accessor.value.IntegerVal))
                Dim co As Object = accessor.prev.result.Obj
                co.FilterIndex = fi
                accessor.result = accessor.prev.result  ' return the prev result
                accessor.resolved = True
            Else
                ' On the read path, FilterIndex is fetched late-bound from the dialog object and
                ' wrapped as an IntegerType result, as declared in ResultTypeIds.
                Dim co As Object = accessor.prev.result.Obj
                Dim fi As Object = co.FilterIndex
                accessor.result = UIABuiltinTypes.IntegerType.Result(fi)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
