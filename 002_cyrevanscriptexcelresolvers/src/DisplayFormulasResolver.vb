' Lets scripts read or assign the DisplayFormulas flag as a boolean on two kinds of subject: a
' window and a worksheet view. InitializeMetadata adds one action per subject to the inherited
' _actions list. Each action's CanHandle accepts only its own subject type id. Execute is the same
' in both actions: a set stores the value on the wrapped object and returns that object, and a get
' returns the flag as a boolean result.
Imports System
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

''' <summary>
''' The MEF export lets a container that imports IElementResolver find this resolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class DisplayFormulasResolver
    Inherits AbstractExcelResolver

    Public Sub New()
    End Sub

    Protected Overrides Sub InitializeMetadata()
        'add actions here
        Dim windowAction = New action_window_displayformulas(ResolverActionAttributes.None)
        ' Both actions must be added, because dropping either leaves that subject type without an
        ' action even though SubjectTypeIds still lists it.
        Me._actions.Add(windowAction)
        Dim viewAction = New action_worksheetview_displayformulas(ResolverActionAttributes.None)
        Me._actions.Add(viewAction)
    End Sub

    Public Class action_window_displayformulas
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as a window.
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayFormulas = v
                ' A set returns the window itself, not the boolean, and both branches set
                ' resolved.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayFormulas
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Class action_worksheetview_displayformulas
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("worksheetview", attributes, ExcelWorksheetViewType.Id, BooleanType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only a previous result typed as a worksheet view, and otherwise returns
            ' False.
            If accessor.prev.result.TypeId = ExcelWorksheetViewType.Id Then Return True
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            If accessor.isSettingValue Then
                ' The incoming value is passed through ScriptUtils.UndoubleQuotes and then stored
                ' on the wrapped view object.
                Dim v = ScriptUtils.UndoubleQuotes(accessor.value.BooleanVal)
                accessor.prev.result.Obj.DisplayFormulas = v
                accessor.result = accessor.prev.result
                accessor.resolved = True
            Else
                Dim v = accessor.prev.result.Obj.DisplayFormulas
                ' A get wraps the current flag with BooleanType.Result.
                accessor.result = BooleanType.Result(v)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "DisplayFormulas"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            ' Lists both subject ids separated by a comma, one for each registered action. A new
            ' action needs its type id appended here.
            Return ExcelWindowType.Id & "," & ExcelWorksheetViewType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return BooleanType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id() As String
        Get
            Return "excel.displayformulas"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "displayformulas"
        End Get
    End Property
End Class
