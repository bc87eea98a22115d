''' <summary>
''' Lets scripts read or assign the workbook property TemplateRemoveExtData as a boolean element.
''' The Export attribute makes the class discoverable as an IElementResolver. InitializeMetadata
''' registers one action. That action's CanHandle admits only a previous result typed as an Excel
''' workbook, and its Execute then gets or sets the property on that result's object.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TemplateRemoveExtDataResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_workbook_templateremoveextdata(0)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TemplateRemoveExtData"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.templateremoveextdata"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "templateremoveextdata"
        End Get
    End Property

    Class action_workbook_templateremoveextdata
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Dispatch looks only at the type id of the previous step's result: a workbook result
            ' returns True, while a boolean or string result falls through to False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' On assignment the incoming value is read as a boolean and passed through
                ' UndoubleQuotes before it is stored.
                Dim val_2 = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj_2 = accessor.prev.result.Obj
                obj_2.TemplateRemoveExtData = val_2
                ' A set yields the workbook result itself, not the new value, so any following
                ' step still works on the workbook.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_2 = accessor.prev.result.Obj
                Dim val_2 = obj_2.TemplateRemoveExtData
                ' A read wraps the raw property value as a boolean-typed result for later steps.
                accessor.result = cyrevan.script.common.BooleanType.Result(val_2)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

End Class
