' Gives script code read and write access to the Equalize property of a Font2 object. The class is
' exported through MEF. InitializeMetadata registers one action that accepts only Font2 subjects.
' On a set, Execute assigns a dequoted string late-bound and passes the subject through. On a get,
' it wraps the value as a tri-state result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.core.reflection

''' <summary>
''' 将要在Microsoft Office Word中使用的较快的FarEast字体的基线更改为与字母数字相同的基线。必选。TriState。MsoTriState常量，如msoTrue或msoFalse。
''' </summary>
<Export(GetType(IElementResolver))> _
Public Class EqualizeResolver : Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()
        ' The single action ties this resolver to Font2 subjects only.
        Dim __action_font2_equalize As New action_font2_equalize(0)
        _actions.Add(__action_font2_equalize)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Equalize"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeFont2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' The result is a tri-state type rather than a boolean, matching the wrapper used in
            ' the read branch.
            Return OfficeMsoTriStateType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.equalize"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "equalize"
        End Get
    End Property

    Public Class action_font2_equalize : Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("font2", attributes, OfficeFont2Type.Id, OfficeMsoTriStateType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' The decision rests only on the type id of the preceding result.
            If accessor.prev.result.TypeId = OfficeFont2Type.Id Then
                Return True
            End If

            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' Uses AnyVal rather than BooleanVal, so the incoming script value is not limited
                ' to a boolean before its quotes are stripped.
                Dim arg_value As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
                Dim __ctrl As Object = accessor.prev.result.Obj
                ' The string is assigned late-bound, so it reaches the Equalize property unchanged
                ' and any conversion happens in that call.
                __ctrl.Equalize = arg_value

                ' A set evaluates to the Font2 subject, which lets a chained access continue from
                ' it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                'get equalize value

                Dim __ctrl As Object = accessor.prev.result.Obj
                Dim __intern_obj As Object = __ctrl.Equalize

                ' The raw property value is wrapped as a tri-state result.
                accessor.result = OfficeMsoTriStateType.Result(__intern_obj)
                accessor.resolved = True
            End If

            Return accessor.result
        End Function
    End Class

End Class
