' Exposes the ScrollWorkbookTabs member of an Excel window to the script engine as a resolver,
' exported through MEF as an IElementResolver so the engine can discover it. InitializeMetadata
' registers one action together with its parameter descriptions. The property getters report the
' name, subject type, result type and identifiers that the engine uses to match a script step to
' this resolver. At evaluation, the nested action's CanHandle accepts a step whose previous result
' is a window. Execute then forwards zero, one or two parsed arguments to that window's member and
' wraps the returned value as an ObjectType result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))> _
Public Class ScrollWorkbookTabsResolver
    Inherits AbstractExcelResolver

    ''' <summary>
    ''' Registers the single action. The chained Add calls attach parameter descriptions in call
    ''' order, so Sheets is described as the first argument and Position as the second, both typed
    ''' as ObjectType.
    ''' </summary>
    Protected Overrides Sub InitializeMetadata()
        ' window.ScrollWorkbookTabs(Sheets, Position)
        _actions.Add(New action_window_scrollworkbooktabs(ResolverActionAttributes.none) _
                                         .Add(New ElementResolverParameter("Sheets", ObjectType.Id, False)) _
                                         .Add(New ElementResolverParameter("Position", ObjectType.Id, False)))
    End Sub

    ''' <summary>
    ''' Gets the name of this resolver
    ''' </summary>
    Public Overrides ReadOnly Property Name() As String
        Get
            Return "ScrollWorkbookTabs"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.scrollworkbooktabs"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "scrollworkbooktabs"
        End Get
    End Property

    Public Class action_window_scrollworkbooktabs
        Inherits ElementResolverAction

        Public Sub New(ByVal attributes As ResolverActionAttributes)
            ' The base constructor receives the subject keyword, the attributes, the subject type
            ' id and the result type id, which must agree with SubjectTypeIds and ResultTypeIds
            ' above.
            MyBase.New("window", attributes, ExcelWindowType.Id, ObjectType.Id)
        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, _
                                            ByVal scope As Scope, _
                                            ByVal context As ElementContext, _
                                            ByVal accessor As ElementAccessor) As Boolean
            ' Acceptance depends only on the type id of the preceding step's result. The argument
            ' count is not checked here, so Execute receives whatever count the script supplied.
            If (accessor.prev.result.TypeId = ExcelWindowType.Id) Then
                Return True
            End If
            Return False
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, _
                                          ByVal scope As Scope, _
                                          ByVal context As ElementContext, _
                                          ByVal accessor As ElementAccessor) As Object
            ' Branches on how many arguments the accessor holds, and each branch calls the member
            ' with exactly that many parsed arguments. With any other count no branch runs,
            ' nothing is written to the accessor, and the result it already held is returned with
            ' resolved left unchanged.
            If (accessor.Has0Params = True) Then
                Dim obj = accessor.prev.result.Obj
                Dim val = obj.ScrollWorkbookTabs
                ' Every successful branch wraps the returned value with ObjectType.Result and
                ' marks the accessor resolved, so callers see the same result shape whatever the
                ' argument count.
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            ElseIf (accessor.Has1Params = True) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim val = obj.ScrollWorkbookTabs(param1)
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            ElseIf (accessor.Has2Params = True) Then
                Dim obj = accessor.prev.result.Obj
                Dim param1 = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim param2 = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim val = obj.ScrollWorkbookTabs(param1, param2)
                accessor.result = ObjectType.Result(val)
                accessor.resolved = True
            End If
            Return accessor.result
        End Function

    End Class

End Class
