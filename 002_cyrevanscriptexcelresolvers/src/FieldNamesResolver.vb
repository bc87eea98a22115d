' Lets a script read or assign the FieldNames property of an object whose current result is typed
' as an Excel query table, and presents the value as a boolean result. The class is exported
' through MEF as an IElementResolver, and InitializeMetadata registers its one nested action in
' _actions. When the evaluator reaches this element, CanHandle checks the type of the preceding
' result. Execute then either writes the assigned value or reads the current one through late
' binding on the wrapped object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class FieldNamesResolver
    Inherits AbstractExcelResolver

    Public Class action_querytable_fieldnames
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("querytable", attributes, ExcelQueryTableType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Matching depends only on the previous result's TypeId. The action name and the
            ' attributes passed to the base constructor play no part in this check.
            If (accessor.prev.result.TypeId = ExcelQueryTableType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As [Object]
            ' After an assignment, the element's result is the query table itself, not the value
            ' that was written. A read replaces the result with the property value wrapped by
            ' BooleanType.Result.
            If accessor.isSettingValue Then
                Dim fieldnames As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim oo1 As Object = accessor.prev.result.Obj
                oo1.FieldNames = fieldnames
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim oo1 As Object = accessor.prev.result.Obj
                Dim I1 As Object = oo1.FieldNames
                accessor.result = BooleanType.Result(I1)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Protected Overrides Sub InitializeMetadata()
        ' Nothing is passed for the attributes and no parameters are added, so the property is
        ' always accessed without arguments.
        Dim oo1 As New action_querytable_fieldnames(Nothing)

        _actions.Add(oo1)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FieldNames"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelQueryTableType.Id
        End Get
    End Property
    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.fieldnames"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "fieldnames"
        End Get
    End Property
End Class
