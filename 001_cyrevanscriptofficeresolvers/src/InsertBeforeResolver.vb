' Calls InsertBefore on an Office TextRange2 with one script argument and returns the range the
' call produces. The structure mirrors InsertAfterResolver: one object-typed parameter is
' registered, then parsed in Execute from accessor.param1. The TextRange2 result lets a script
' chain another step onto the returned range.
Imports cyrevan.script.common
Imports System.ComponentModel.Composition


<Export(GetType(IElementResolver))> _
Public Class InsertBeforeResolver
Inherits AbstractOfficeResolver

Protected Overrides Sub InitializeMetadata()
    Dim action As action_textrange2_insertbefore
    action = New action_textrange2_insertbefore(Nothing)
    Dim param As ElementResolverParameter
    ' The empty name and the object type id match the InsertAfter parameter, so both resolvers
    ' accept the same kinds of argument.
    param = New ElementResolverParameter("", ObjectType.Id, False)
    action.Add(param)
    _actions.Add(action)
End Sub

Public Overrides ReadOnly Property Name() As String
    Get
        Return "InsertBefore"
    End Get
End Property

Public Overrides ReadOnly Property SubjectTypeIds() As String
    Get
        Return OfficeTextRange2Type.Id
    End Get
End Property

Public Overrides ReadOnly Property ResultTypeIds() As String
    Get
        Return OfficeTextRange2Type.Id
    End Get
End Property

Public Shared ReadOnly Property Id() As String
    Get
        Return "office.insertbefore"
    End Get
End Property

Public Overrides ReadOnly Property TypeId() As String
    Get
        Return Id
    End Get
End Property

Public Overrides ReadOnly Property ImageKeys() As String
    Get
        Return "insertbefore"
    End Get
End Property

Public Class action_textrange2_insertbefore
    Inherits ElementResolverAction

    Public Sub New(ByVal attributes As ResolverActionAttributes)
        MyBase.New("textrange2", attributes, OfficeTextRange2Type.Id, OfficeTextRange2Type.Id)
    End Sub

    Public Overrides Function CanHandle(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Boolean
        If accessor.prev.result.TypeId = OfficeTextRange2Type.Id Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' The argument goes through ScriptUtils.ParseAccessorParam before the call, the same way as in
    ''' InsertAfter.
    ''' </summary>
    Public Overrides Function Execute(ByVal resolver As IElementResolver, ByVal scope As Scope, ByVal context As ElementContext, ByVal accessor As ElementAccessor) As Object
        ' get pointer to subject
        Dim subject = accessor.prev.result.Obj
        ' get resolved paramaters values as arguments to apply on subject
        Dim arg1 = ScriptUtils.ParseAccessorParam(accessor.param1)
        ' apply arguments
        Dim fResult = subject.InsertBefore(arg1)
        ' convert any value to result value
        accessor.result = OfficeTextRange2Type.Result(fResult)
        ' The range InsertBefore returns becomes the step's TextRange2 result, and the step is
        ' then marked resolved.
        accessor.resolved = True
        Return accessor.result
    End Function

End Class ' action_textrange2_insertbefore
End Class
