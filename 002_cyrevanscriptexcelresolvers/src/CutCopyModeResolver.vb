' Maps the application's CutCopyMode property to a script element that can be both read and
' assigned. Execute branches on accessor.isSettingValue. An assignment writes the value into the
' application object and hands back the same subject. A read wraps the current value as the
' cut-copy-mode type. CanHandle limits both paths to a previous result whose type id is the
' application type.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel

<Export(GetType(IElementResolver))>
Public Class CutCopyModeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_application_cutcopymode(0)
                _actions.Add(action)

    End Sub

    Public Class action_application_cutcopymode
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("application", attributes, ExcelApplicationType.Id, ExcelXlCutCopyModeType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

        If accessor.prev.result.TypeId = ExcelApplicationType.Id Then
          Return True
        End If
        Return False

    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      If accessor.isSettingValue Then
        ' AnyVal is passed through UndoubleQuotes and stored as a String, so the value reaches the
        ' property as text rather than as a number or enum.
        Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
              Dim obj = accessor.prev.result.Obj
              obj.CutCopyMode = s
        ' Returning the previous result rather than a new wrapped value means an assignment yields
        ' the application subject itself, not the mode.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
              Dim obj = accessor.prev.result.Obj
              Dim result = obj.CutCopyMode

        ' On the read path, the current mode is wrapped with ExcelXlCutCopyModeType, the same type
        ' id the action declares as its result.
        accessor.result = ExcelXlCutCopyModeType.Result(result)
        accessor.resolved = True
      End If
      Return accessor.result

    End Function


    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "CutCopyMode"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelApplicationType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return ExcelXlCutCopyModeType.Id
        End Get
    End Property

    ''' <summary>
    ''' Shared key for this resolver; TypeId returns it unchanged.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.cutcopymode"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return CutCopyModeResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "cutcopymode"
        End Get
    End Property

End Class
