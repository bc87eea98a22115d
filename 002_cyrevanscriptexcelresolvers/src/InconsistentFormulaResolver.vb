''' <summary>
''' Exposes the InconsistentFormula flag of an Excel error-checking-options object as a Boolean
''' script element, exported through MEF as an IElementResolver. The single action accepts a subject
''' only when the previous result carries the error-checking-options type id. Its Execute either
''' assigns the flag by late binding and passes the options object on unchanged, or reads the flag
''' and returns it wrapped as a Boolean result.
''' </summary>
<Global.System.ComponentModel.Composition.Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class InconsistentFormulaResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Only one action is registered, so the resolver applies solely to error-checking-options
        ' subjects, as SubjectTypeIds states.
        _actions.Add(New action_errorcheckingoptions_inconsistentformula(Nothing))
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "InconsistentFormula"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelErrorCheckingOptionsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return cyrevan.script.common.BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.inconsistentformula"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "inconsistentformula"
        End Get
    End Property

    Public Class action_errorcheckingoptions_inconsistentformula
        Inherits cyrevan.script.common.ElementResolverAction


        Public Sub New(attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("errorcheckingoptions",attributes, ExcelErrorCheckingOptionsType.Id, cyrevan.script.common.BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' The decision rests on the preceding result's type id alone. Any other subject,
            ' including a style or a range, is refused.
            If accessor.prev.result.TypeId = ExcelErrorCheckingOptionsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim errorcheckingoptions As Object
                ' Setting path: BooleanVal goes through UndoubleQuotes, then is assigned with late
                ' binding, since errorcheckingoptions is declared As Object. An object without
                ' this member fails only at run time.
                Dim val = cyrevan.script.common.ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)

                errorcheckingoptions = accessor.prev.result.Obj
                errorcheckingoptions.InconsistentFormula = val

                ' After a set, the result is the options object itself rather than a Boolean, so
                ' the caller keeps working with it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim errorcheckingoptions, retVal As Object
                errorcheckingoptions = accessor.prev.result.Obj
                retVal = errorcheckingoptions.InconsistentFormula
                ' Read path: the late-bound property value is wrapped as a Boolean result matching
                ' ResultTypeIds.
                accessor.result = cyrevan.script.common.BooleanType.Result(retVal)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function

    End Class

End Class
