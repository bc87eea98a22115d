' Handles the Formula2 step on a format condition or a validation element and returns the second
' formula as a string result. InitializeMetadata registers two nested actions in that order, one
' for each subject type. SubjectTypeIds lists the matching ids, comma-joined. For each action,
' CanHandle gates on the previous result's type id. Execute reads Formula2 from that result's
' object, wraps it with StringType.Result and marks the accessor resolved. Neither action has an
' isSettingValue branch, so assignments are not handled here.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common


<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class Formula2Resolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Each action owns one subject type. The format-condition action is added before the
        ' validation action.
        Dim a As New action_formatcondition_formula2(0)
        _actions.Add(a)
        Dim b As New action_validation_formula2(0)
        _actions.Add(b)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Formula2"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Gives the two subject ids separated by a comma, matching the two actions added in
            ' InitializeMetadata.
            Return ExcelFormatConditionType.Id _
               + "," + ExcelValidationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' A single string result id is enough, because both actions produce StringType
            ' results.
            Return StringType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            ' TypeId returns this shared id, so the instance and static views always agree.
            Return "excel.formula2"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "formula2"
        End Get
    End Property

    Class action_formatcondition_formula2
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The label, subject id and result id passed here match what CanHandle compares and
            ' what Execute produces.
            MyBase.New("formatcondition", attributes, ExcelFormatConditionType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelFormatConditionType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            Dim t = obj.Formula2
            ' Wrapping as StringType makes the value usable as a string result by the next chain
            ' step.
            accessor.result = StringType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

    Class action_validation_formula2
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The constructor arguments differ from the format-condition action only in the label
            ' and the subject id.
            MyBase.New("validation", attributes, ExcelValidationType.Id, StringType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelValidationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As common.IElementResolver, scope As common.Scope, context As common.ElementContext, accessor As common.ElementAccessor) As Object
            Dim obj = accessor.prev.result.Obj
            ' Same property read as the format-condition action; the subject type has already been
            ' established by CanHandle.
            Dim t = obj.Formula2
            accessor.result = StringType.Result(t)
            accessor.resolved = True
            Return accessor.result
        End Function
    End Class

End Class
