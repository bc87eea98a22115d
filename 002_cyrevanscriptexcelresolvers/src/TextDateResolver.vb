''' <summary>
''' Lets scripts read or assign the TextDate flag of Excel error-checking options as a boolean
''' element. InitializeMetadata registers one action, whose CanHandle accepts only a previous result
''' typed as error-checking options. Its Execute either stores a boolean on that result's object or
''' reads the flag back as a boolean result.
''' </summary>
<System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))> _
Public Class TextDateResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_errorcheckingoptions_textdate(0)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TextDate"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelErrorCheckingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared so the id is available without an instance; TypeId returns this same string, keeping
    ''' both in step.
    ''' </summary>
    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.textdate"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "textdate"
        End Get
    End Property

    Class action_errorcheckingoptions_textdate
        Inherits cyrevan.script.common.ElementResolverAction

        Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("errorcheckingoptions", attributes, ExcelErrorCheckingOptionsType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' For example, a previous result typed as error-checking options passes, while a
            ' workbook result is rejected.
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then
                Return True
            End If
            Return False
        End Function


        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The assigned value is taken as a boolean and run through UndoubleQuotes before
                ' assignment.
                Dim val_2 = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj_2 = accessor.prev.result.Obj
                obj_2.TextDate = val_2
                ' Setting returns the options object's own result, so a following step keeps
                ' working on the options, not on the flag.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj_2 = accessor.prev.result.Obj
                Dim val_2 = obj_2.TextDate
                ' Reading wraps the flag in a BooleanType result, whose type id is what a later
                ' CanHandle compares against.
                accessor.result = cyrevan.script.common.BooleanType.Result(val_2)
                accessor.resolved = True
            End If
            Return accessor.result

        End Function

    End Class

End Class
