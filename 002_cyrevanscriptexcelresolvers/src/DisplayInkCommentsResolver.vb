' Exposes DisplayInkComments as a Boolean script element on Excel workbooks. MEF finds the class
' through its Export attribute. Its one action runs only when the previous step produced a
' workbook. Execute then writes the property through late binding, leaving the workbook as the
' result, or reads the property back into a Boolean result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class DisplayInkCommentsResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The single action matches the single workbook id that SubjectTypeIds returns.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim a1 = New action_workbook_displayinkcomments(Nothing)
        _actions.Add(a1)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayInkComments"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWorkbookType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.displayinkcomments"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayinkcomments"
        End Get
    End Property


    ' --------------------------------------------------------------------------
    ' ACTIONS
    ' --------------------------------------------------------------------------

    Class action_workbook_displayinkcomments
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The "workbook" label with the workbook subject id and the Boolean result id ties the
            ' action to workbook subjects.
            MyBase.New("workbook", attributes, ExcelWorkbookType.Id, BooleanType.Id)
        End Sub

        ' overrides
        Public Overrides Function CanHandle(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as boolean
            ' Exact equality with the workbook type id decides the match; every other previous
            ' result gives False.
            If accessor.prev.result.TypeId = ExcelWorkbookType.Id Then
                Return true
            Else
                Return false
            End If
        End Function

        ' overrides
        Public Overrides Function Execute(resolver as IElementResolver, scope as Scope, _
            context as ElementContext, accessor as ElementAccessor) as Object
            ' Setting keeps the previous step's result as this step's result, so the workbook, not
            ' the Boolean, is what the expression yields.
            If accessor.isSettingValue Then 
                Dim v as string = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                Dim obj as Object = accessor.prev.result.Obj
                ' The property is looked up on the Object-typed obj at run time by late binding,
                ' and it receives the String v.
                obj.DisplayInkComments = v
                accessor.result = accessor.prev.result
                accessor.resolved = true
            Else 
                Dim obj as Object = accessor.prev.result.Obj
                Dim v as Object = obj.DisplayInkComments
                ' Getting wraps whatever the late-bound read returns with BooleanType.Result; both
                ' branches set resolved to true.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = true
            End If
            Return accessor.result
        End Function

    End Class

End Class
