' Lets scripts read or assign the TransitionMenuKey string of an Excel application object through
' one registered action. MEF discovers the resolver by its IElementResolver export.
' InitializeMetadata places the nested action in _actions. The engine checks CanHandle against the
' result left by the previous accessor step, then calls Execute, which reads or writes the
' property on that step's object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TransitionMenuKeyResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' No parameters are added, so only the bare property form is accepted.
        Dim a_transitionmenukey As New action_application_transitionmenukey(Nothing)
        Me._actions.Add(a_transitionmenukey)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TransitionMenuKey"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return StringType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared identifier that TypeId also returns, so the type can be referenced without an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.transitionmenukey"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "transitionmenukey"
        End Get
    End Property


    Class action_application_transitionmenukey : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, StringType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts the chain only when the preceding result is typed as an Excel application;
            ' every other type id yields False.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' In the set branch the incoming string goes through ScriptUtils.UndoubleQuotes before
            ' assignment, and the result stays the application itself. The get branch wraps the
            ' current key in a string result.
            If accessor.isSettingValue Then
                Dim set_prop = ScriptUtils.UndoubleQuotes(accessor.value.StrVal)
                Dim src_obj = accessor.prev.result.Obj
                src_obj.TransitionMenuKey = set_prop
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim src_obj = accessor.prev.result.Obj
                Dim res_val = src_obj.TransitionMenuKey
                accessor.result = StringType.Result(res_val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
