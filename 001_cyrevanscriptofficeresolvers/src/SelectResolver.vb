' Exposes Select as a script step on a TextRange2 value: it calls the wrapped object's Select
' method with no arguments and yields an empty result. MEF finds the class through the Export
' attribute, and InitializeMetadata registers one action with no parameters. CanHandle accepts
' only a previous result typed OfficeTextRange2Type.Id, and Execute performs the call.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.common.ScriptUtils
Imports cyrevan.script.metadata
Imports cyrevan.script.office.types

<Export(GetType(IElementResolver))> _
Public Class SelectResolver
    Inherits AbstractOfficeResolver

    Protected Overrides Sub InitializeMetadata()

        Dim action As action_textrange2_select

        ' No parameters are added, so Execute reads no accessor params.
        action = New action_textrange2_select(ResolverActionAttributes.None)
        _actions.Add(action)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "Select"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return OfficeTextRange2Type.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "office.select"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "select"
        End Get
    End Property

    Public Class action_textrange2_select
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' Subject and result ids here mirror SubjectTypeIds and ResultTypeIds above.
            MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, EmptyType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean

            If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
                Return True
            End If
            Return False

        End Function

        Public Overrides Function Execute(ByVal resolver As cyrevan.script.common.IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object

            Dim obj As Object
            obj = accessor.prev.result.Obj

            ' Late bound with no arguments; the call is made only for its effect, since the step
            ' reports EmptyType.Result whatever Select returns.
            obj.Select()

            accessor.result = EmptyType.Result
            accessor.resolved = True
            Return accessor.result

        End Function

    End Class

End Class
