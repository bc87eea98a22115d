' Exposes the TransitionMenuKeyAction value of an Excel application object to the script engine as
' a single action that can read or write it. The class is exported through MEF as an
' IElementResolver. InitializeMetadata registers the nested action in _actions, and CanHandle
' decides whether Execute runs. Execute always works on the object produced by the previous step
' of the accessor chain, accessor.prev, so that step must already have resolved to an Excel
' application result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TransitionMenuKeyActionResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' Attributes are passed as Nothing and no parameters are added, so scripts call this
        ' action with no arguments.
        Dim a_transitionmenukeyaction As New action_application_transitionmenukeyaction(Nothing)
        Me._actions.Add(a_transitionmenukeyaction)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TransitionMenuKeyAction"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return IntegerType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared, so callers can read the identifier without an instance; TypeId returns this same
    ''' string.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.transitionmenukeyaction"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "transitionmenukeyaction"
        End Get
    End Property


    Class action_application_transitionmenukeyaction : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, IntegerType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only a preceding result whose type id equals the Excel application id is accepted;
            ' any other subject returns False and is left to other actions.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' An assignment hands back the original application result rather than the new value,
            ' so a chain keeps the same subject. A read wraps the property value as an integer
            ' result. Both branches mark the accessor resolved.
            If accessor.isSettingValue Then
                Dim set_prop = ScriptUtils.UndoubleQuotes(accessor.value.IntegerVal)
                Dim src_obj = accessor.prev.result.Obj
                src_obj.TransitionMenuKeyAction = set_prop
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim src_obj = accessor.prev.result.Obj
                Dim res_val = src_obj.TransitionMenuKeyAction

                accessor.result = IntegerType.Result(res_val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
