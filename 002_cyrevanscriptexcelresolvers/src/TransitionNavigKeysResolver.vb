' Binds the TransitionNavigKeys flag of an Excel application object to scripts, for reading and
' for assignment. As in the neighbouring resolvers, the class is exported for MEF, registers one
' nested action during InitializeMetadata, and advertises the application type as subject and the
' boolean type as result. The action only runs after CanHandle confirms that the previous accessor
' step produced an application result, and it works on that result's object.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class TransitionNavigKeysResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' One action with an empty parameter list: the flag is addressed as a plain property.
        Dim a_transitionnavigkeys As New action_application_transitionnavigkeys(Nothing)
        Me._actions.Add(a_transitionnavigkeys)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "TransitionNavigKeys"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property


    ''' <summary>
    ''' Shared constant also reported by TypeId.
    ''' </summary>
    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.transitionnavigkeys"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "transitionnavigkeys"
        End Get
    End Property


    Class action_application_transitionnavigkeys : Inherits ElementResolverAction


        Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, BooleanType.Id)

        End Sub


        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Returns True only for a previous result carrying the Excel application type id.
            If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' When assigning, the boolean from accessor.value is passed through UndoubleQuotes,
            ' then set, and the application result is returned for further chaining. When reading,
            ' the flag is wrapped by BooleanType.Result. Both paths set resolved before returning.
            If accessor.isSettingValue Then
                Dim set_prop = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim src_obj = accessor.prev.result.Obj
                src_obj.TransitionNavigKeys = set_prop
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim src_obj = accessor.prev.result.Obj
                Dim res_val = src_obj.TransitionNavigKeys
                accessor.result = BooleanType.Result(res_val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class


End Class
