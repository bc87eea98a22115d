' Maps the Excel Windows.Arrange method onto a script element that takes zero to four arguments.
' InitializeMetadata declares four parameters in the order ArrangeStyle, ActiveWorkbook,
' SyncHorizontal, SyncVertical, and Execute passes them to the method in that same position order.
' CanHandle accepts only an accessor whose previous result is an Excel Windows collection. Execute
' picks a branch by how many arguments the script supplied, parses each one with
' ScriptUtils.ParseAccessorParam, and wraps whatever Arrange returns as a generic object result.
Imports System.ComponentModel.Composition
Imports cyrevan.script.common

<Export(GetType(IElementResolver))>
Public Class ArrangeResolver
    Inherits AbstractExcelResolver

    Protected Overrides Sub InitializeMetadata()
        Dim action = New action_windows_arrange(ResolverActionAttributes.None)
        ' The order of these entries matches param1 to param4 in Execute. Reordering them without
        ' changing Execute would send values to the wrong Arrange arguments.
        Dim parameter1 = New ElementResolverParameter("ArrangeStyle", ExcelXlArrangeStyleType.Id, False)
        action.Add(parameter1)

        ' ActiveWorkbook, SyncHorizontal and SyncVertical are all declared with ObjectType; only
        ' ArrangeStyle carries an Excel enumeration type.
        Dim parameter2 = New ElementResolverParameter("ActiveWorkbook", ObjectType.Id, False)
        action.Add(parameter2)

        Dim parameter3 = New ElementResolverParameter("SyncHorizontal", ObjectType.Id, False)
        action.Add(parameter3)

        Dim parameter4 = New ElementResolverParameter("SyncVertical", ObjectType.Id, False)
        action.Add(parameter4)

        _actions.Add(action)
    End Sub

    Public Overrides ReadOnly Property Name() As String
        Get
            Return "Arrange"
        End Get
    End Property

    Public Overrides ReadOnly Property SubjectTypeIds() As String
        Get
            Return ExcelWindowsType.Id
        End Get
    End Property

    Public Overrides ReadOnly Property ResultTypeIds() As String
        Get
            ' The result is typed as a generic object because Execute passes the return value of
            ' Arrange through unconverted.
            Return ObjectType.Id
        End Get
    End Property

    Public Shared ReadOnly Property Id() As String
        Get
            Return "excel.arrange"
        End Get
    End Property

    Public Overrides ReadOnly Property TypeId() As String
        Get
            Return Id
        End Get
    End Property

    Public Overrides ReadOnly Property ImageKeys() As String
        Get
            Return "arrange"
        End Get
    End Property


    Public Class action_windows_arrange
        Inherits ElementResolverAction
        Public Sub New(ByVal attributes As ResolverActionAttributes)
            MyBase.New("windows", attributes, ExcelWindowsType.Id, ObjectType.Id)

        End Sub

        Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
            If accessor.prev.result.TypeId = ExcelWindowsType.Id Then
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
            ' The checks run from fewest to most arguments, and only the first true one runs. For
            ' example, a call with two arguments takes the Has2Params branch and calls
            ' Arrange(arrangeStyle, activeWorkbook), leaving the two sync arguments unspecified.
            If accessor.Has0Params Then
                Dim windows As Object = accessor.prev.result.Obj
                ' windows is typed Object, so this call is late-bound and the Arrange member is
                ' found at run time.
                Dim arrange = windows.Arrange()
                accessor.result = ObjectType.Result(arrange)
                accessor.resolved = True
            ElseIf accessor.Has1Params Then
                Dim windows As Object = accessor.prev.result.Obj
                Dim arrangeStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim arrange = windows.Arrange(arrangeStyle)
                accessor.result = ObjectType.Result(arrange)
                accessor.resolved = True
            ElseIf accessor.Has2Params Then
                Dim windows As Object = accessor.prev.result.Obj
                Dim arrangeStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim activeWorkbook As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim arrange = windows.Arrange(arrangeStyle, activeWorkbook)
                accessor.result = ObjectType.Result(arrange)
                accessor.resolved = True
            ElseIf accessor.Has3Params Then
                Dim windows As Object = accessor.prev.result.Obj
                Dim arrangeStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim activeWorkbook As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim syncHorizontal As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim arrange = windows.Arrange(arrangeStyle, activeWorkbook, syncHorizontal)
                accessor.result = ObjectType.Result(arrange)
                accessor.resolved = True
            ElseIf accessor.Has4Params Then
                Dim windows As Object = accessor.prev.result.Obj
                Dim arrangeStyle As Object = ScriptUtils.ParseAccessorParam(accessor.param1)
                Dim activeWorkbook As Object = ScriptUtils.ParseAccessorParam(accessor.param2)
                Dim syncHorizontal As Object = ScriptUtils.ParseAccessorParam(accessor.param3)
                Dim syncVertical As Object = ScriptUtils.ParseAccessorParam(accessor.param4)
                Dim arrange = windows.Arrange(arrangeStyle, activeWorkbook, syncHorizontal, syncVertical)
                accessor.result = ObjectType.Result(arrange)
                accessor.resolved = True

            End If

            ' If none of the Has0Params to Has4Params checks is true, no branch runs and resolved
            ' is not set here. Whatever accessor.result already held is returned.
            Return accessor.result
        End Function
    End Class
End Class
