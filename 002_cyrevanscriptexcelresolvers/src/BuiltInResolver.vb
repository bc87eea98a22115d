' Exposes the BuiltIn flag of Excel styles and table styles to scripts as a boolean. MEF exports
' the resolver, and InitializeMetadata registers two actions, one for each style type. CanHandle
' in each action compares the previous element's type id against its own subject id, so exactly
' one of the two matches a given element. Execute reads the flag by late binding and wraps it as a
' boolean result. Neither action has a write branch, so every access is a read.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.script.office

''' <summary>
''' Exported so MEF composition picks it up as an IElementResolver.
''' </summary>
<Export(GetType(IElementResolver))>
Public Class BuiltInResolver
    Inherits AbstractExcelResolver


    ''' <summary>
    ''' The order of registration matches the order of the ids in SubjectTypeIds.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        Dim _action_style_builtin As New action_style_builtin(Nothing)
        _actions.Add(_action_style_builtin)

        Dim _action_tablestyle_builtin As New action_tablestyle_builtin(Nothing)
        _actions.Add(_action_tablestyle_builtin)

    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "BuiltIn"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both style type ids, joined with a comma.
            Return ExcelStyleType.Id() + "," + ExcelTableStyleType.Id()
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            ' One boolean result type covers both subject types.
            Return BooleanType.Id()
        End Get
    End Property

    Public Shared ReadOnly Property Id As String
        Get
            Return "excel.builtin"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id()
        End Get
    End Property
    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "builtin"
        End Get
    End Property


    ''' <summary>
    ''' Handles BuiltIn when the previous element is a cell style.
    ''' </summary>
    Public Class action_style_builtin
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("style", attributes, ExcelStyleType.Id(), BooleanType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Only the plain style id matches; a table style is left to the other action.
            If (accessor.prev.result.TypeId() = ExcelStyleType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim v1 As Object = accessor.prev.result.Obj()
            ' The late-bound read returns an untyped value, which is then wrapped as a boolean
            ' result.
            Dim v2 As Object = v1.BuiltIn()
            accessor.result = BooleanType.Result(v2)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

    ''' <summary>
    ''' Same read logic, chosen when the previous element is a table style.
    ''' </summary>
    Public Class action_tablestyle_builtin
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("tablestyle", attributes, ExcelTableStyleType.Id(), BooleanType.Id())
        End Sub
        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            ' Accepts only the table style id, so the two actions never overlap.
            If (accessor.prev.result.TypeId() = ExcelTableStyleType.Id()) Then
                Return True
            End If
            Return False
        End Function
        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            Dim v1 As Object = accessor.prev.result.Obj()
            Dim v2 As Object = v1.BuiltIn()
            accessor.result = BooleanType.Result(v2)
            accessor.resolved = True

            Return accessor.result
        End Function
    End Class

End Class
