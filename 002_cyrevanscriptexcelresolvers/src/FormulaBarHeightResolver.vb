' Handles the FormulaBarHeight step on the application element, reading or setting it through one
' nested action. CanHandle accepts a previous result tagged with the application type id. Execute
' uses accessor.isSettingValue to choose between assignment and read. Reads come back wrapped as
' an integer result. Sets take the script value in integer form, assign it to the application
' object and leave the application result in place for the rest of the chain.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class FormulaBarHeightResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a As New action_application_formulabarheight(0)
        _actions.Add(a)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "FormulaBarHeight"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' Integer matches both the IntegerType.Result wrapping in the read branch and the
            ' IntegerVal taken in the set branch.
            Return IntegerType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.formulabarheight"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "formulabarheight"
        End Get
    End Property

    Class action_application_formulabarheight
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            ' True when the script assigns to this step; otherwise the current height is read.
            If accessor.isSettingValue Then
                ' This reads IntegerVal, whereas the range resolvers in this document read AnyVal,
                ' so the script value is requested in integer form before UndoubleQuotes and
                ' assignment.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim obj = accessor.prev.result.Obj
                obj.FormulaBarHeight = v
                ' The application result is carried forward unchanged, so the chain continues from
                ' the application rather than from the new height.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj = accessor.prev.result.Obj
                Dim t = obj.FormulaBarHeight
                ' The height is wrapped as an IntegerType result, consistent with ResultTypeIds.
                accessor.result = IntegerType.Result(t)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

End Class
