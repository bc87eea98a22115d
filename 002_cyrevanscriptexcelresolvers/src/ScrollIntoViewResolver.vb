' Lets a script call ScrollIntoView on an Excel pane or window with four or five arguments.
' InitializeMetadata builds two actions, each declaring the same five parameters, and adds both to
' _actions. When a script reaches this member, the action whose CanHandle matches the type id of
' the preceding result runs Execute. Execute parses each accessor parameter with
' ScriptUtils.ParseAccessorParam and forwards the values in order. ResultTypeIds names the empty
' type, while a successful call stores the preceding pane or window back as the accessor's result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common
Imports cyrevan.uia.office

<Export(GetType(IElementResolver))>
Public Class ScrollIntoViewResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        ' The declaration order Left, Top, Width, Height, Start matches the positions param1 to
        ' param5 that Execute reads.
        Dim paneAction = New action_pane_scrollintoview(0)
        paneAction.Add(New ElementResolverParameter("Left", IntegerType.Id, False))
        paneAction.Add(New ElementResolverParameter("Top", IntegerType.Id, False))
        paneAction.Add(New ElementResolverParameter("Width", IntegerType.Id, False))
        paneAction.Add(New ElementResolverParameter("Height", IntegerType.Id, False))
        ' Start is declared with the object type, unlike the four integer coordinates before it.
        paneAction.Add(New ElementResolverParameter("Start", ObjectType.Id, False))
        _actions.Add(paneAction)
        ' The window action gets its own newly created parameter declarations, so changing one
        ' action's list leaves the other's untouched.
        Dim windowAction = New action_window_scrollintoview(0)
        windowAction.Add(New ElementResolverParameter("Left", IntegerType.Id, False))
        windowAction.Add(New ElementResolverParameter("Top", IntegerType.Id, False))
        windowAction.Add(New ElementResolverParameter("Width", IntegerType.Id, False))
        windowAction.Add(New ElementResolverParameter("Height", IntegerType.Id, False))
        windowAction.Add(New ElementResolverParameter("Start", ObjectType.Id, False))
        _actions.Add(windowAction)
    End Sub

    Public Overrides ReadOnly Property Name As String
        Get
            Return "ScrollIntoView"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds As String
        Get
            ' Both subject ids are listed because one action exists for each; CanHandle picks
            ' between them by the preceding result's type id.
            Return ExcelPaneType.Id & "," & ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds As String
        Get
            Return EmptyType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.scrollintoview"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys As String
        Get
            Return "scrollintoview"
        End Get
    End Property

#Region "actions"
    Class action_pane_scrollintoview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("pane", attributes, ExcelPaneType.Id, EmptyType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelPaneType.Id Then
                Return True
            End If
            Return False
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Has4Params is tested before Has5Params, so the five-argument branch runs only when
            ' the four-argument test is false. If neither holds, nothing is called,
            ' accessor.resolved keeps its previous value, and the method returns whatever
            ' accessor.result already held.
            If accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj ' should be Pane object
                ' Each raw parameter passes through ParseAccessorParam, and the four values go to
                ' ScrollIntoView positionally as left, top, width and height.
                Dim Left = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Top = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Width = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Height = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' With only four arguments, Start is omitted from the call, leaving that argument
                ' to the callee's default.
                obj.ScrollIntoView(Left, Top, Width, Height)
                ' The pane itself becomes the result so the script can keep chaining on it.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj = accessor.prev.result.Obj ' should be Pane object
                Dim Left = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Top = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Width = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Height = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The fifth parsed value is passed as ScrollIntoView's Start argument.
                Dim Start = ScriptUtils.ParseAccessorParam(accessor.param5)
                obj.ScrollIntoView(Left, Top, Width, Height, Start)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class

    Class action_window_scrollintoview
        Inherits ElementResolverAction

        Public Sub New(attributes As ResolverActionAttributes)
            MyBase.New("window", attributes, ExcelWindowType.Id, EmptyType.Id)
        End Sub

        Overrides Function CanHandle(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowType.Id Then
                Return True
            End If
            Return False
        End Function

        Overrides Function Execute(resolver As IElementResolver, scope As Scope, context As ElementContext, accessor As ElementAccessor) As Object
            ' Dispatch follows the same order as the pane action, but the calls go to a window
            ' object.
            If accessor.Has4Params Then
                Dim obj = accessor.prev.result.Obj ' should be Window object
                Dim Left = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Top = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Width = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Height = ScriptUtils.ParseAccessorParam(accessor.param4)
                ' The four-argument form again leaves Start to the callee's default.
                obj.ScrollIntoView(Left, Top, Width, Height)
                accessor.result = accessor.prev.result
                accessor.resolved = True
            ElseIf accessor.Has5Params Then
                Dim obj = accessor.prev.result.Obj ' should be Window object
                Dim Left = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim Top = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim Width = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim Height = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim Start = ScriptUtils.ParseAccessorParam(accessor.param5)
                obj.ScrollIntoView(Left, Top, Width, Height, Start)
                ' On success the window is stored as the result and the step is marked resolved,
                ' mirroring the pane branch.
                accessor.result = accessor.prev.result
                accessor.resolved = True
            End If
            Return accessor.result
        End Function
    End Class
#End Region

End Class
