' Lets scripts read or assign the DisplayAutoCorrectOptions property of an Excel AutoCorrect
' object. The single action's CanHandle matches only accessors whose previous result carries the
' AutoCorrect type id. Execute then either writes a boolean taken from the assigned value or reads
' the current setting. Both paths set resolved and return accessor.result.
Imports cyrevan.script.common

<System.ComponentModel.Composition.Export(GetType(IElementResolver))>
Public Class DisplayAutoCorrectOptionsResolver

    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()

        ' The only action for this resolver; with attributes value 0 and no parameters, it is used
        ' as a property rather than a call.
        Dim action_autocorrect_displayautocorrectoptions As New action_autocorrect_displayautocorrectoptions(0)
        _actions.Add(action_autocorrect_displayautocorrectoptions)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DisplayAutoCorrectOptions"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelAutoCorrectType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.displayautocorrectoptions"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "displayautocorrectoptions"
        End Get
    End Property

    Public Class action_autocorrect_displayautocorrectoptions
        Inherits ElementResolverAction

        Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the AutoCorrect subject type id and the Boolean result
            ' type id, the same ids the outer resolver reports.
            MyBase.New("autocorrect", attributes, ExcelAutoCorrectType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            ' Only the previous result's type id decides whether this action applies.
            If accessor.prev.result.TypeId = ExcelAutoCorrectType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' When isSettingValue is true, the new value is written and the result stays the
            ' AutoCorrect object. Otherwise the current value is returned wrapped as a Boolean.
            If accessor.isSettingValue Then
                ' BooleanVal is passed through UndoubleQuotes into a String, and the late-bound
                ' assignment converts it at run time.
                Dim valueSet As String = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj As Object = accessor.prev.result.Obj
                obj.DisplayAutoCorrectOptions = valueSet
                ' Keeping the previous result lets further access continue on the same AutoCorrect
                ' object after the assignment.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim obj As Object = accessor.prev.result.Obj
                Dim accessResult = obj.DisplayAutoCorrectOptions
                ' The read value is wrapped so that its type id is BooleanType.Id.
                accessor.result = BooleanType.Result(accessResult)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
End Class
