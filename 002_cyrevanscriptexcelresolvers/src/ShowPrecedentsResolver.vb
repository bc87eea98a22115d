' Exposes a script resolver, found through MEF export, that calls ShowPrecedents on an Excel range
' produced by the previous step of a script expression. InitializeMetadata registers one action
' with one declared parameter. CanHandle gates on the previous result's type, and Execute makes a
' late-bound call and wraps its return as an object result.
Imports UIACore
Imports System.ComponentModel.Composition

<Export(GetType(cyrevan.script.common.IElementResolver))>
Public Class ShowPrecedentsResolver
    Inherits AbstractExcelResolver

    Class action_range_showprecedents
        Inherits cyrevan.script.common.ElementResolverAction

        Public Sub New(ByVal attributes As cyrevan.script.common.ResolverActionAttributes)
            MyBase.New("range", attributes, ExcelRangeType.Id, common.ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Boolean
            ' Only the type of the previous step's result is checked here; the parameter count is
            ' checked later in Execute.
            If (accessor.prev.result.TypeId = ExcelRangeType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(resolver As cyrevan.script.common.IElementResolver, scope As cyrevan.script.common.Scope, context As cyrevan.script.common.ElementContext, accessor As cyrevan.script.common.ElementAccessor) As Object
            ' With any count other than zero or one, resolved is left unchanged and whatever
            ' accessor.result already held is returned.
            If (accessor.Has0Params) Then
                Dim obj As Object = accessor.prev.result.Obj
                ' Late-bound call, dispatched at run time on the range object held in the previous
                ' result.
                Dim result As Object = obj.ShowPrecedents()
                accessor.result = common.ObjectType.Result(result)
                accessor.resolved = True
            ElseIf (accessor.Has1Params) Then
                Dim obj As Object = accessor.prev.result.Obj
                ' The raw script argument is parsed before it is passed, so ShowPrecedents
                ' receives a value rather than accessor text.
                Dim p1 As Object = common.ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim result As Object = obj.ShowPrecedents(p1)
                accessor.result = common.ObjectType.Result(result)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

    Protected Overrides Sub InitializeMetadata()
        Dim action As New action_range_showprecedents(common.ResolverActionAttributes.None)
        ' This declared parameter matches the one-argument branch of Execute.
        Dim param As New common.ElementResolverParameter("Remove", common.ObjectType.Id, False)
        action.Add(param)
        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ShowPrecedents"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            Return ExcelRangeType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return common.ObjectType.Id
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Id As String
        Get
            Return "excel.showprecedents"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            ' Returns the shared Id, so the instance type id and the static id stay identical.
            Return ShowPrecedentsResolver.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "showprecedents"
        End Get
    End Property

End Class
