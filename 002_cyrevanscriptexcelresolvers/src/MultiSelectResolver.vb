' Exposes the MultiSelect property of a control-format object to scripts, for both reading and
' assignment. The class is exported through MEF as an IElementResolver. InitializeMetadata
' registers its single nested action in _actions. When a step follows a value typed as
' ExcelControlFormatType, that action's CanHandle accepts it. Execute then either writes the
' integer or returns it wrapped as an IntegerType result.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition

<Export(GetType(IElementResolver))> _
Public Class MultiSelectResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The action is built with an attributes value of 0, and it is the only action registered,
        ' so this resolver answers for control-format subjects alone.
        _actions.Add(New action_controlformat_multiselect(0))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "MultiSelect"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelControlFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return IntegerType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared, so the id can be read without an instance; TypeId returns the same string for
    ''' instances.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.multiselect"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "multiselect"
        End Get
    End Property

    Public Class action_controlformat_multiselect
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("controlformat", attributes, ExcelControlFormatType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the type id of the preceding step's result decides the match; the wrapped
            ' object itself is not inspected.
            If accessor.prev.result.TypeId = ExcelControlFormatType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim val = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim l = accessor.prev.result.Obj
                l.MultiSelect = val
                ' An assignment yields the subject itself, not the new value, so a chained step
                ' continues on the same control format.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim l = accessor.prev.result.Obj
                Dim rt = l.MultiSelect

                ' Reads are wrapped as an IntegerType result so that later steps see a typed
                ' value.
                accessor.result = IntegerType.Result(rt)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
