' Makes a line format's DashStyle readable and assignable from scripts, using the Office
' line-dash-style type for results. One action, registered in InitializeMetadata, accepts only
' subjects whose type id is the Excel line format type. Its Execute either writes a new style and
' returns the same line format, or reads the current style and wraps it.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.excel
Imports cyrevan.script.office

<Export(GetType(IElementResolver))>
Public Class DashStyleResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_lineformat_dashstyle(0)
                _actions.Add(action)

    End Sub

    Public Class action_lineformat_dashstyle
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            ' The subject is ExcelLineFormatType, while the result type comes from the Office
            ' namespace, which is why cyrevan.script.office is imported.
            MyBase.New("lineformat", attributes, ExcelLineFormatType.Id, OfficeMsoLineDashStyleType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean

        If accessor.prev.result.TypeId = ExcelLineFormatType.Id Then
          Return True
        End If
        Return False

    End Function

    Public Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object

      ' isSettingValue selects between assignment and read; both branches set resolved to True.
      If accessor.isSettingValue Then
        ' AnyVal goes through UndoubleQuotes and is held as a String. It is assigned to DashStyle
        ' as that string, with no conversion to a numeric style done here.
        Dim s As String = ScriptUtils.UndoubleQuotes(accessor.value.AnyVal)
              Dim obj = accessor.prev.result.Obj
              obj.DashStyle = s
        ' An assignment returns the line format subject itself, so the result keeps
        ' ExcelLineFormatType.
        accessor.result = accessor.prev.result
        accessor.resolved = True
      Else
              Dim obj = accessor.prev.result.Obj
              Dim result = obj.DashStyle

        ' A read wraps the current style in OfficeMsoLineDashStyleType, the result type declared
        ' by the action and by ResultTypeIds.
        accessor.result = OfficeMsoLineDashStyleType.Result(result)
        accessor.resolved = True
      End If
      Return accessor.result

    End Function


    End Class

    Public Overrides ReadOnly Property Name As String
        Get
            Return "DashStyle"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelLineFormatType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return OfficeMsoLineDashStyleType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.dashstyle"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return DashStyleResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "dashstyle"
        End Get
    End Property

End Class
