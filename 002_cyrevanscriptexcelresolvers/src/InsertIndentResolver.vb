' Adds an InsertIndent element that script code can apply to an Excel range. The resolver
' registers one action, which takes an integer amount. When the element before it produced a
' range, CanHandle accepts it, and Execute calls InsertIndent on that range's native object with
' the parsed amount. Nothing is returned to the script except an empty result, and the accessor is
' marked as resolved.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' MEF exports the class under IElementResolver, so a composition container can discover it without
''' any explicit registration.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class InsertIndentResolver : Inherits AbstractExcelResolver
    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_range_insertindent(0)
        ' Execute reads this parameter from param1 and passes it through
        ' ScriptUtils.ParseAccessorParam before making the native call.
        action.Add(New ElementResolverParameter("InsertAmount", IntegerType.Id, False))
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "InsertIndent"
        End Get
    End Property
    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.insertindent"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "insertindent"
        End Get
    End Property

    Public Class action_range_insertindent : Inherits ElementResolverAction
        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, EmptyType.Id)
        End Sub
        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' The action is chosen only when the preceding element's result is typed as a range;
            ' any other type returns False.
            If accessor.prev.result.TypeId = ExcelRangeType.Id Then
                Return True
            Else
                Return False
            End If
        End Function
        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            Dim nativeSubject = accessor.prev.result.Obj
            Dim nativeParam1 = ScriptUtils.ParseAccessorParam(accessor.param1)
            nativeSubject.InsertIndent(nativeParam1)
            accessor.result = EmptyType.Result()
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class
End Class
